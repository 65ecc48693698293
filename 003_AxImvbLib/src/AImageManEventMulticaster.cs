/*
 * Receives the image control's COM event callbacks through the _DImvbEvents interface and forwards
 * each one to the AxImageMan instance given at construction, passing that instance as the sender.
 * Callbacks with ref parameters copy them into a small argument object with public fields, call
 * the matching Raise method on the parent, then copy the fields back so handlers can change the
 * values the caller sees. Callbacks without parameters pass a fresh EventArgs. The parent must be
 * non-null before any callback arrives, because every method dereferences it without a check.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace AxImvbLib
{
    /// <summary>
    /// Mutable holder for mouse-down arguments; handlers may overwrite the public fields, and
    /// MouseDown copies all four back to its ref parameters.
    /// </summary>
    public class _DImvbEvents_MouseDownEvent {
        public short button;
        public short shift;
        public float x;
        public float y;
        public _DImvbEvents_MouseDownEvent(short button, short shift, float x, float y) { this.button = button; this.shift = shift; this.x = x; this.y = y; }
    }
    public class _DImvbEvents_MouseMoveEvent {
        public short button;
        public short shift;
        public float x;
        public float y;
        public _DImvbEvents_MouseMoveEvent(short button, short shift, float x, float y) { this.button = button; this.shift = shift; this.x = x; this.y = y; }
    }
    public class _DImvbEvents_MouseUpEvent {
        public short button;
        public short shift;
        public float x;
        public float y;
        public _DImvbEvents_MouseUpEvent(short button, short shift, float x, float y) { this.button = button; this.shift = shift; this.x = x; this.y = y; }
    }
    /// <summary>
    /// Holds the two scale values of a scroll callback; Scroll writes both fields back to the
    /// caller after handlers run.
    /// </summary>
    public class _DImvbEvents_ScrollEvent {
        public float scaleLeft;
        public float scaleTop;
        public _DImvbEvents_ScrollEvent(float scaleLeft, float scaleTop) { this.scaleLeft = scaleLeft; this.scaleTop = scaleTop; }
    }
    /// <summary>
    /// Holds the corners of a selection rectangle; Select returns all four fields to the caller, so
    /// a handler can adjust the rectangle.
    /// </summary>
    public class _DImvbEvents_SelectEvent {
        public float x1;
        public float y1;
        public float x2;
        public float y2;
        public _DImvbEvents_SelectEvent(float x1, float y1, float x2, float y2) { this.x1 = x1; this.y1 = y1; this.x2 = x2; this.y2 = y2; }
    }
    public class _DImvbEvents_StatusEvent {
        public float percentage;
        public _DImvbEvents_StatusEvent(float percentage) { this.percentage = percentage; }
    }
    /// <summary>
    /// The shift field is stored but never returned, because KeyDown receives shift by value.
    /// </summary>
    public class _DImvbEvents_KeyDownEvent {
        public short keyCode;
        public short shift;
        public _DImvbEvents_KeyDownEvent(short keyCode, short shift) { this.keyCode = keyCode; this.shift = shift; }
    }
    public class _DImvbEvents_KeyPressEvent {
        public short keyAscii;
        public _DImvbEvents_KeyPressEvent(short keyAscii) { this.keyAscii = keyAscii; }
    }
    public class _DImvbEvents_KeyUpEvent {
        public short keyCode;
        public short shift;
        public _DImvbEvents_KeyUpEvent(short keyCode, short shift) { this.keyCode = keyCode; this.shift = shift; }
    }
    /// <summary>
    /// ClassInterfaceType.None stops COM interop from generating a class interface, so COM reaches
    /// this object only through the interfaces it implements.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxImageManEventMulticaster : ImvbLib._DImvbEvents
    {
        /// <summary>
        /// Target of every forwarded event; set once in the constructor and used as both the callee
        /// and the sender argument.
        /// </summary>
        private AxImageMan parent;

        public AxImageManEventMulticaster(AxImageMan parent)
        { 
            this.parent = parent;
        }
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
        /// If a handler sets e.x from 10 to 20, the caller sees x as 20, because the fields are
        /// copied back only after the Raise call returns.
        /// </summary>
        public virtual void MouseDown(ref short button, ref short shift, ref float x, ref float y)
        {
            _DImvbEvents_MouseDownEvent e= new _DImvbEvents_MouseDownEvent(button, shift, x, y);
            parent.RaiseOnMouseDownEvent(parent, e);
            button = e.button;
            shift = e.shift;
            x = e.x;
            y = e.y;
        }
        public virtual void MouseMove(ref short button, ref short shift, ref float x, ref float y)
        {
            _DImvbEvents_MouseMoveEvent e = new _DImvbEvents_MouseMoveEvent(button, shift, x, y);
            parent.RaiseOnMouseMoveEvent(parent, e); 
            button = e.button;
            shift = e.shift;
            x = e.x;
            y = e.y;
        }
        public virtual void MouseUp(ref short button, ref short shift, ref float x, ref float y)
        {
            _DImvbEvents_MouseUpEvent e = new _DImvbEvents_MouseUpEvent(button, shift, x, y);
            parent.RaiseOnMouseUpEvent(parent, e); 
            button = e.button;
            shift = e.shift;
            x = e.x;
            y = e.y;
        }
        public virtual void Paint()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnPaintEvent(parent, e);
        }
        /// <summary>
        /// Handlers can replace the scale values, and the caller receives whatever is left in the
        /// fields once the Raise call returns.
        /// </summary>
        public virtual void Scroll(ref float scaleLeft, ref float scaleTop)
        {
            _DImvbEvents_ScrollEvent e = new _DImvbEvents_ScrollEvent(scaleLeft, scaleTop);
            parent.RaiseOnScroll(parent, e);
            scaleLeft = e.scaleLeft;
            scaleTop = e.scaleTop;
        }
        public virtual void Select(ref float x1, ref float y1, ref float x2, ref float y2)
        {
            _DImvbEvents_SelectEvent e = new _DImvbEvents_SelectEvent(x1, y1, x2, y2);
            parent.RaiseOnSelectEvent(parent, e);
            x1 = e.x1;
            y1 = e.y1;
            x2 = e.x2;
            y2 = e.y2;
        }
        /// <summary>
        /// A handler may rewrite e.percentage, and the new value goes back to the caller through
        /// the ref parameter.
        /// </summary>
        public virtual void Status(ref float percentage)
        {
            _DImvbEvents_StatusEvent e = new _DImvbEvents_StatusEvent(percentage);
            parent.RaiseOnStatus(parent, e); 
            percentage = e.percentage;
        }
        /// <summary>
        /// Only keyCode goes back to the caller; any change a handler makes to e.shift is lost
        /// because shift is a by-value parameter.
        /// </summary>
        public virtual void KeyDown(ref short keyCode, short shift)
        {
            _DImvbEvents_KeyDownEvent e = new _DImvbEvents_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
            keyCode = e.keyCode;
        }
        /// <summary>
        /// A handler may replace e.keyAscii, and that value is returned to the caller through the
        /// ref parameter.
        /// </summary>
        public virtual void KeyPress(ref short keyAscii)
        {
            _DImvbEvents_KeyPressEvent e = new _DImvbEvents_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
            keyAscii = e.keyAscii;
        }
        /// <summary>
        /// As in KeyDown, only keyCode is returned, and any change to e.shift is dropped.
        /// </summary>
        public virtual void KeyUp(ref short keyCode, short shift)
        {
            _DImvbEvents_KeyUpEvent e = new _DImvbEvents_KeyUpEvent(keyCode, shift);
            parent.RaiseOnKeyUpEvent(parent, e); 
            keyCode = e.keyCode;
        }
        public virtual void ReadyStateChange()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnReadyStateChange(parent, e);
        }
    }
}
