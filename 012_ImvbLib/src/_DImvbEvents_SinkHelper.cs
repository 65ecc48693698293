/*
 * Forwards each event of the _DImvbEvents interface to a matching delegate field, so managed code
 * can receive these events by assigning the fields. Each interface method checks its own field
 * and, when it is set, calls it with the same arguments, passing ref parameters straight through.
 * The fields and the cookie are public and start out null and zero, so whoever creates the helper
 * fills them in. Missing-XML-comment warnings are switched off for these public members and
 * restored at the end of the file.
 */
#pragma warning disable 1591

namespace ImvbLib
{
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(16)))]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _DImvbEvents_SinkHelper :
        global::ImvbLib._DImvbEvents
    {
        /// <summary>
        /// Each event has its own public delegate field, which is null until assigned. Only the
        /// matching method below reads it, and a single field can hold a multicast delegate.
        /// </summary>
        public global::ImvbLib._DImvbEvents_ClickEventHandler m_ClickDelegate;

        public global::ImvbLib._DImvbEvents_DblClickEventHandler m_DblClickDelegate;

        public global::ImvbLib._DImvbEvents_MouseDownEventHandler m_MouseDownDelegate;

        public global::ImvbLib._DImvbEvents_MouseMoveEventHandler m_MouseMoveDelegate;

        public global::ImvbLib._DImvbEvents_MouseUpEventHandler m_MouseUpDelegate;

        public global::ImvbLib._DImvbEvents_PaintEventHandler m_PaintDelegate;

        public global::ImvbLib._DImvbEvents_ScrollEventHandler m_ScrollDelegate;

        public global::ImvbLib._DImvbEvents_SelectEventHandler m_SelectDelegate;

        public global::ImvbLib._DImvbEvents_StatusEventHandler m_StatusDelegate;

        public global::ImvbLib._DImvbEvents_KeyDownEventHandler m_KeyDownDelegate;

        public global::ImvbLib._DImvbEvents_KeyPressEventHandler m_KeyPressDelegate;

        public global::ImvbLib._DImvbEvents_KeyUpEventHandler m_KeyUpDelegate;

        public global::ImvbLib._DImvbEvents_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate;

        /// <summary>
        /// Holds an integer cookie for whoever registers this helper. This class only sets it to
        /// zero in the constructor and never reads it.
        /// </summary>
        public int m_dwCookie;

        // _DImvbEvents
        public void Click()
        {
            // When no handler is assigned, the event is dropped without an exception, so a caller
            // may leave any field null.
            if (m_ClickDelegate != null) {
                m_ClickDelegate();
                return;
            }
        }

        public void DblClick()
        {
            if (m_DblClickDelegate != null) {
                m_DblClickDelegate();
                return;
            }
        }

        public void MouseDown(
                        ref short button,
                        ref short shift,
                        ref float x,
                        ref float y)
        {
            // The coordinates and button state are passed by ref, so a handler that changes
            // button, shift, x or y changes the caller's variables too.
            if (m_MouseDownDelegate != null) {
                m_MouseDownDelegate(ref button, ref shift, ref x, ref y);
                return;
            }
        }

        public void MouseMove(
                        ref short button,
                        ref short shift,
                        ref float x,
                        ref float y)
        {
            if (m_MouseMoveDelegate != null) {
                m_MouseMoveDelegate(ref button, ref shift, ref x, ref y);
                return;
            }
        }

        public void MouseUp(
                        ref short button,
                        ref short shift,
                        ref float x,
                        ref float y)
        {
            if (m_MouseUpDelegate != null) {
                m_MouseUpDelegate(ref button, ref shift, ref x, ref y);
                return;
            }
        }

        public void Paint()
        {
            if (m_PaintDelegate != null) {
                m_PaintDelegate();
                return;
            }
        }

        public void Scroll(
                        ref float x,
                        ref float y)
        {
            // Scroll follows the same pattern with two ref floats, so any changes the handler
            // makes to x and y reach the caller.
            if (m_ScrollDelegate != null) {
                m_ScrollDelegate(ref x, ref y);
                return;
            }
        }

        public void Select(
                        ref float x1,
                        ref float y1,
                        ref float x2,
                        ref float y2)
        {
            // All four corner values are forwarded by ref, in the order x1, y1, x2, y2 given by
            // the delegate signature.
            if (m_SelectDelegate != null) {
                m_SelectDelegate(ref x1, ref y1, ref x2, ref y2);
                return;
            }
        }

        public void Status(ref float value)
        {
            if (m_StatusDelegate != null) {
                m_StatusDelegate(ref value);
                return;
            }
        }

        public void KeyDown(
                        ref short keyCode,
                        short shift)
        {
            // keyCode is passed by ref, so a handler's change to it reaches the caller. shift is
            // passed by value, so a change to it stays inside the handler.
            if (m_KeyDownDelegate != null) {
                m_KeyDownDelegate(ref keyCode, shift);
                return;
            }
        }

        public void KeyPress(ref short keyAscii)
        {
            // A handler that assigns keyAscii changes the value seen by the caller of KeyPress.
            if (m_KeyPressDelegate != null) {
                m_KeyPressDelegate(ref keyAscii);
                return;
            }
        }

        public void KeyUp(
                        ref short keyCode,
                        short shift)
        {
            if (m_KeyUpDelegate != null) {
                m_KeyUpDelegate(ref keyCode, shift);
                return;
            }
        }

        public void ReadyStateChange()
        {
            // Takes no arguments and, like Click and Paint, only forwards the call.
            if (m_ReadyStateChangeDelegate != null) {
                m_ReadyStateChangeDelegate();
                return;
            }
        }

        /// <summary>
        /// The constructor is internal, so only code in this assembly can create the helper before
        /// it sets the fields.
        /// </summary>
        internal _DImvbEvents_SinkHelper()
        {
            // These assignments repeat the default values the runtime already gives the fields.
            // Every delegate starts null and the cookie starts at 0.
            m_dwCookie = 0;
            m_ClickDelegate = null;
            m_DblClickDelegate = null;
            m_MouseDownDelegate = null;
            m_MouseMoveDelegate = null;
            m_MouseUpDelegate = null;
            m_PaintDelegate = null;
            m_ScrollDelegate = null;
            m_SelectDelegate = null;
            m_StatusDelegate = null;
            m_KeyDownDelegate = null;
            m_KeyPressDelegate = null;
            m_KeyUpDelegate = null;
            m_ReadyStateChangeDelegate = null;
        }
    }
}
#pragma warning restore 1591
