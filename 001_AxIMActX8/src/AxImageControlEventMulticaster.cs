/*
 * Receives the image control's COM event callbacks through IMActX8._IImageControlEvents and
 * re-raises each one on the owning AxImageControl. Each method packs its arguments into a matching
 * event object, or a fresh EventArgs when the callback has none. It then calls the parent's
 * corresponding Raise method, passing the parent itself as sender. The only shared state is the
 * parent reference given at construction.
 */
using System;
using System.Runtime.InteropServices;

namespace AxIMActX8
{
    /// <summary>
    /// With ClassInterfaceType.None, no class interface is generated for COM, so callers reach this
    /// type only through the event interface it implements.
    /// </summary>
    [
        ClassInterface(ClassInterfaceType.None)
    ]
    public class AxImageControlEventMulticaster : IMActX8._IImageControlEvents

    {

        /// <summary>
        /// The target of every forwarded event and the sender attached to it. No method checks it
        /// for null, so it must be set before the first callback arrives.
        /// </summary>
        private AxImageControl parent;

        public AxImageControlEventMulticaster(AxImageControl parent)
        {
            this.parent = parent;
        }

        /// <summary>
        /// The percentage is forwarded unchanged; no range check is made here.
        /// </summary>
        public virtual void Status(int percentage)
        {
            _IImageControlEvents_StatusEvent e = new _IImageControlEvents_StatusEvent(percentage);
            parent.RaiseOnStatus(parent, e);
        }

        /// <summary>
        /// Events without arguments get a new EventArgs on every call rather than a shared
        /// instance.
        /// </summary>
        public virtual void Click()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnClickEvent(parent, e);
        }

        public virtual void DblClick()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnDblClick(parent, e);
        }

        /// <summary>
        /// Button, shift and the float coordinates are copied as received, with no conversion or
        /// validation.
        /// </summary>
        public virtual void MouseMove(short button, short shift, float x, float y)
        {
            _IImageControlEvents_MouseMoveEvent e = new _IImageControlEvents_MouseMoveEvent(button, shift, x, y);
            parent.RaiseOnMouseMoveEvent(parent, e);
        }

        public virtual void MouseDown(short button, short shift, float x, float y)
        {
            _IImageControlEvents_MouseDownEvent e = new _IImageControlEvents_MouseDownEvent(button, shift, x, y);
            parent.RaiseOnMouseDownEvent(parent, e);
        }

        public virtual void MouseUp(short button, short shift, float x, float y)
        {
            _IImageControlEvents_MouseUpEvent e = new _IImageControlEvents_MouseUpEvent(button, shift, x, y);
            parent.RaiseOnMouseUpEvent(parent, e);
        }

        public virtual void Paint()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnPaintEvent(parent, e);
        }

        public virtual void Scroll(float scaleLeft, float scaleTop)
        {
            _IImageControlEvents_ScrollEvent e = new _IImageControlEvents_ScrollEvent(scaleLeft, scaleTop);
            parent.RaiseOnScroll(parent, e);
        }

        /// <summary>
        /// Both corners are passed in the order received and are not normalized, so x1 may be
        /// greater than x2.
        /// </summary>
        public virtual void Select(float x1, float y1, float x2, float y2)
        {
            _IImageControlEvents_SelectEvent e = new _IImageControlEvents_SelectEvent(x1, y1, x2, y2);
            parent.RaiseOnSelectEvent(parent, e);
        }

        public virtual void KeyDown(short keyCode, short shift)
        {
            _IImageControlEvents_KeyDownEvent e = new _IImageControlEvents_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
        }

        public virtual void KeyPress(short keyAscii)
        {
            _IImageControlEvents_KeyPressEvent e = new _IImageControlEvents_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
        }

        public virtual void KeyUp(short keyCode, short shift)
        {
            _IImageControlEvents_KeyUpEvent e = new _IImageControlEvents_KeyUpEvent(keyCode, shift);
            parent.RaiseOnKeyUpEvent(parent, e);
        }

        public virtual void ReadyStateChange()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnReadyStateChange(parent, e);
        }

    }

}
