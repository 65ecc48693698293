/*
 * Declares the handler signature for scroll events carrying both scale values.
 */
namespace AxImvbLib
{
    public delegate void _DImvbEvents_ScrollEventHandler(object sender, _DImvbEvents_ScrollEvent e);
}
