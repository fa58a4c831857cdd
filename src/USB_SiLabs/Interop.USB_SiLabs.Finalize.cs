namespace USB_SiLabs {

    internal sealed partial class __USB_Notification_EventProvider {

        /// <summary>
        /// Gives up the connection: every sink helper still advised is unadvised and the
        /// connection point is released, as the remove methods do for the last handler.
        /// </summary>
        private void Finalize() {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint != null)) {
                    int tempCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tempCount); i = (i + 1)) {
                        USB_SiLabs.__USB_Notification_SinkHelper tempSinkHelper = ((USB_SiLabs.__USB_Notification_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        this.m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                }
            }
            catch (System.Exception) {
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
