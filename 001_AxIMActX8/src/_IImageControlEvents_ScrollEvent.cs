/*
 * Carries the two scale values of a Scroll callback in public fields set by the constructor.
 */
namespace AxIMActX8
{
    public class _IImageControlEvents_ScrollEvent
    {
        public float scaleLeft;

        public float scaleTop;

        public _IImageControlEvents_ScrollEvent(float scaleLeft, float scaleTop)
        {
            this.scaleLeft = scaleLeft;
            this.scaleTop = scaleTop;
        }
    }
}
