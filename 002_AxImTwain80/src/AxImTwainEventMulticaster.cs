namespace AxImTwain80 
{
    using System.Runtime.InteropServices;
    using Microsoft.Win32;
    using System.Windows.Forms;

    /// <devdoc>
    /// <para>
    /// This class implements the events that the associated ActiveX Control
    /// exposes and forwards each of them to the parent wrapper control.
    /// </para>
    /// </devdoc>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxImTwainEventMulticaster : ImTwain80._IImTwainEvents
    {
	    AxImTwain parent;
		public AxImTwainEventMulticaster(AxImTwain parent)
		{
			this.parent = parent;
		}
        /// <summary>
        /// The hDIB value is passed on unchanged; this sink never reads or frees it.
        /// </summary>
        public virtual void PageScanned(int eventType, int status, int hDIB)
        {
            _IImTwainEvents_PageScannedEvent pageScannedEvent = new _IImTwainEvents_PageScannedEvent(eventType, status, hDIB);
            // The wrapper itself is passed as sender, so handlers see the control rather than this
            // sink.
            parent.RaiseOnPageScanned(parent, pageScannedEvent);
        }
	}
}
