/*
 * Two sink classes take COM event calls and pass each one on to a delegate stored in a matching
 * public field. Each class implements one event interface, with one delegate field per event
 * method, plus an integer cookie field. Every event method reads its own field and calls the
 * delegate only when one is set, so unhandled events are silently dropped. Code outside these
 * classes sets the fields after construction, because both constructors are internal and leave
 * every field empty.
 */
namespace IMActX8 {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    ///Wrapper class for COM DispInterface"_IImageControlEvents"
    ///</summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IImageControlEvents_SinkHelper : _IImageControlEvents {
        
        /// <summary>
        /// Each delegate field below is public and starts as null. Code that holds the sink assigns
        /// it, possibly combining several handlers into one delegate. A field left null means its
        /// event does nothing.
        /// </summary>
        public _IImageControlEvents_StatusEventHandler m_StatusDelegate;
        
        public _IImageControlEvents_ClickEventHandler m_ClickDelegate;
        
        public _IImageControlEvents_DblClickEventHandler m_DblClickDelegate;
        
        public _IImageControlEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        
        public _IImageControlEvents_MouseDownEventHandler m_MouseDownDelegate;
        
        public _IImageControlEvents_MouseUpEventHandler m_MouseUpDelegate;
        
        public _IImageControlEvents_PaintEventHandler m_PaintDelegate;
        
        public _IImageControlEvents_ScrollEventHandler m_ScrollDelegate;
        
        public _IImageControlEvents_SelectEventHandler m_SelectDelegate;
        
        public _IImageControlEvents_KeyDownEventHandler m_KeyDownDelegate;
        
        public _IImageControlEvents_KeyPressEventHandler m_KeyPressDelegate;
        
        public _IImageControlEvents_KeyUpEventHandler m_KeyUpDelegate;
        
        public _IImageControlEvents_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate;
        
        /// <summary>
        /// The cookie starts at 0, and no member of this class reads or changes it afterwards.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Each event method uses the same null check before invoking. Without it, calling an unset
        /// delegate would throw a NullReferenceException back into the code raising the event.
        /// </summary>
        public void Status(int a) {
            if ((this.m_StatusDelegate != null)) {
                this.m_StatusDelegate(a);
            }
        }
        
        public void Click() {
            if ((this.m_ClickDelegate != null)) {
                this.m_ClickDelegate();
            }
        }
        
        public void DblClick() {
            if ((this.m_DblClickDelegate != null)) {
                this.m_DblClickDelegate();
            }
        }
        
        /// <summary>
        /// The four mouse arguments are passed through unchanged and in the same order. MouseDown
        /// and MouseUp below do the same with an identical signature.
        /// </summary>
        public void MouseMove(short a, short b, float c, float d) {
            if ((this.m_MouseMoveDelegate != null)) {
                this.m_MouseMoveDelegate(a, b, c, d);
            }
        }
        
        public void MouseDown(short a, short b, float c, float d) {
            if ((this.m_MouseDownDelegate != null)) {
                this.m_MouseDownDelegate(a, b, c, d);
            }
        }
        
        public void MouseUp(short a, short b, float c, float d) {
            if ((this.m_MouseUpDelegate != null)) {
                this.m_MouseUpDelegate(a, b, c, d);
            }
        }
        
        public void Paint() {
            if ((this.m_PaintDelegate != null)) {
                this.m_PaintDelegate();
            }
        }
        
        /// <summary>
        /// Both float arguments are passed straight through with no conversion.
        /// </summary>
        public void Scroll(float a, float b) {
            if ((this.m_ScrollDelegate != null)) {
                this.m_ScrollDelegate(a, b);
            }
        }
        
        /// <summary>
        /// All four float arguments reach the handler unchanged, in the same order.
        /// </summary>
        public void Select(float a, float b, float c, float d) {
            if ((this.m_SelectDelegate != null)) {
                this.m_SelectDelegate(a, b, c, d);
            }
        }
        
        public void KeyDown(short a, short b) {
            if ((this.m_KeyDownDelegate != null)) {
                this.m_KeyDownDelegate(a, b);
            }
        }
        
        /// <summary>
        /// KeyPress forwards a single short, while KeyDown and KeyUp each forward two.
        /// </summary>
        public void KeyPress(short a) {
            if ((this.m_KeyPressDelegate != null)) {
                this.m_KeyPressDelegate(a);
            }
        }
        
        public void KeyUp(short a, short b) {
            if ((this.m_KeyUpDelegate != null)) {
                this.m_KeyUpDelegate(a, b);
            }
        }
        
        public void ReadyStateChange() {
            if ((this.m_ReadyStateChangeDelegate != null)) {
                this.m_ReadyStateChangeDelegate();
            }
        }
        
        /// <summary>
        /// The internal constructor lets only code in this assembly create a sink. Its assignments
        /// match the fields' default values, so every event is ignored until a delegate is stored.
        /// </summary>
        internal _IImageControlEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_StatusDelegate = null;
            this.m_ClickDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_MouseMoveDelegate = null;
            this.m_MouseDownDelegate = null;
            this.m_MouseUpDelegate = null;
            this.m_PaintDelegate = null;
            this.m_ScrollDelegate = null;
            this.m_SelectDelegate = null;
            this.m_KeyDownDelegate = null;
            this.m_KeyPressDelegate = null;
            this.m_KeyUpDelegate = null;
            this.m_ReadyStateChangeDelegate = null;
        }
    }
    
    /// <summary>
    ///Wrapper class for COM DispInterface"_IImageControlImgChanged"
    ///</summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IImageControlImgChanged_SinkHelper : _IImageControlImgChanged {
        
        /// <summary>
        /// This sink has one event, so this single delegate decides whether ImgChanged reaches any
        /// handler.
        /// </summary>
        public _IImageControlImgChanged_ImgChangedEventHandler m_ImgChangedDelegate;
        
        public int m_dwCookie;
        
        /// <summary>
        /// Like the methods above, ImgChanged does nothing while its delegate is null.
        /// </summary>
        public void ImgChanged() {
            if ((this.m_ImgChangedDelegate != null)) {
                this.m_ImgChangedDelegate();
            }
        }
        
        /// <summary>
        /// Construction leaves the cookie at 0 and the handler unset, the same starting state as
        /// the first class.
        /// </summary>
        internal _IImageControlImgChanged_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ImgChangedDelegate = null;
        }
    }
}
