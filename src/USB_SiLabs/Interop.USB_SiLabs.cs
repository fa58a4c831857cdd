/*
 * Connects a COM object's connection-point events to .NET handlers for NewPort and LostPort. The
 * constructor keeps the source object as a connection-point container. The first handler added
 * calls Init, which finds one connection point and creates the helper list. Each handler gets its
 * own sink helper, registered with Advise and tracked by its cookie, and removal unregisters it
 * with Unadvise. After the last removal the connection point is released and both fields are
 * cleared, so a later add runs Init again.
 */
namespace USB_SiLabs {
    
    internal sealed partial class __USB_Notification_EventProvider : USB_SiLabs.__USB_Notification_Event, System.IDisposable {
        
        /// <summary>
        /// Source object, set only in the constructor and queried by Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds one sink helper per registered handler of either event; null before Init and again
        /// after the last helper is removed.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null means not yet found or already released; the add methods treat null as the signal
        /// to call Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Asks the container for the connection point whose interface id is built from the byte
        /// array, then starts an empty helper list; the container must already be set by the
        /// constructor.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tempIConnectionPoint = default(System.Runtime.InteropServices.ComTypes.IConnectionPoint);
            System.Guid tempGiid = new System.Guid(new byte[] {
                        178,
                        76,
                        44,
                        119,
                        182,
                        225,
                        231,
                        73,
                        161,
                        227,
                        105,
                        108,
                        50,
                        42,
                        255,
                        203});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tempGiid, out tempIConnectionPoint);
            this.m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint)(tempIConnectionPoint));
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        public void add_NewPort(USB_SiLabs.__USB_Notification_NewPortEventHandler handler) {
            // Locking on the instance serialises adds and removes for both events, since they
            // share one connection point and one list.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                USB_SiLabs.__USB_Notification_SinkHelper tempSinkHelper = new USB_SiLabs.__USB_Notification_SinkHelper();
                int tempCookie = 0;
                // Advise hands back a cookie naming this sink; it is kept on the helper because
                // Unadvise needs it later.
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                // Only the NewPort delegate is set, so this helper carries that event alone and
                // its LostPort field stays null.
                tempSinkHelper.m_NewPortDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        public void remove_NewPort(USB_SiLabs.__USB_Notification_NewPortEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tempCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tempCount); i = (i + 1)) {
                        USB_SiLabs.__USB_Notification_SinkHelper tempSinkHelper = ((USB_SiLabs.__USB_Notification_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Only the first helper whose delegate equals the handler is removed; a
                        // handler never added, or a call after the list was cleared, changes
                        // nothing.
                        if ((((tempSinkHelper.m_NewPortDelegate != null) 
                                    && tempSinkHelper.m_NewPortDelegate.Equals(handler)) 
                                    == true)) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            // tempCount was read before RemoveAt, so 1 means the list is now
                            // empty. Example: one NewPort and one LostPort helper give a count of
                            // 2, so removing the NewPort handler unadvises it but keeps the
                            // connection point for the other.
                            if ((tempCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        public void add_LostPort(USB_SiLabs.__USB_Notification_LostPortEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                USB_SiLabs.__USB_Notification_SinkHelper tempSinkHelper = new USB_SiLabs.__USB_Notification_SinkHelper();
                int tempCookie = 0;
                this.m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                // Mirrors the NewPort path, leaving the NewPort field of this helper null.
                tempSinkHelper.m_LostPortDelegate = handler;
                this.m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        public void remove_LostPort(USB_SiLabs.__USB_Notification_LostPortEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tempCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tempCount); i = (i + 1)) {
                        USB_SiLabs.__USB_Notification_SinkHelper tempSinkHelper = ((USB_SiLabs.__USB_Notification_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        if ((((tempSinkHelper.m_LostPortDelegate != null) 
                                    && tempSinkHelper.m_LostPortDelegate.Equals(handler)) 
                                    == true)) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            // Same rule as for NewPort: the connection point is released only when
                            // this was the last helper of either kind.
                            if ((tempCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The cast throws InvalidCastException if sender lacks IConnectionPointContainer; nothing
        /// is connected until the first handler is added.
        /// </summary>
        public __USB_Notification_EventProvider(object sender) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(sender));
        }
        
        public void Dispose() {
            // Calls the class's Finalize directly, then tells the garbage collector not to run the
            // finalizer for this object again.
            this.Finalize();
            System.GC.SuppressFinalize(this);
        }
    }
}
