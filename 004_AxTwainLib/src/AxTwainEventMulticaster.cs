/*
 * Receives scan callbacks through the TwainLib._DTwainEvents interface and forwards each one to
 * the owning AxTwain, which raises it with itself as sender.
 */
namespace AxTwainLib 
{ 
    /// <summary>
    /// ClassInterfaceType.None means COM sees only the implemented interface and no generated class
    /// interface.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxTwainEventMulticaster : TwainLib._DTwainEvents 
    { 
        /// <summary>
        /// Set once by the constructor; both callbacks dereference it.
        /// </summary>
        AxTwain parent; 
         

        public AxTwainEventMulticaster(AxTwain parent) 
        { 
            this.parent = parent; 
        } 
         
        public virtual void Scan(short eventType, short status, int hDIB)
        { 
            // The three callback values are passed on unchanged.
            _DTwainEvents_ScanEvent evt = new _DTwainEvents_ScanEvent(eventType, status, hDIB); 
            parent.RaiseOnScanEvent(parent, evt); 
        } 
         
        public virtual void ScanDone(short eventType, short status, int hDIB)
        { 
            _DTwainEvents_ScanDoneEvent evt = new _DTwainEvents_ScanDoneEvent(eventType, status, hDIB); 
            parent.RaiseOnScanDone(parent, evt); 
        } 
    } 
} 
