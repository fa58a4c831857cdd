// Stand-in for the SiLabs USB notification COM component's interop (stubs/USB_SiLabs; see README.md).
// Ports are the entries named COM<n> in the working folder, the names this program opens as serial
// ports; a WinForms timer compares that list once a second and tells every advised sink what came
// and went, through the given __USB_Notification_EventProvider.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices.ComTypes;
using System.Text.RegularExpressions;

namespace USB_SiLabs {

    public delegate void __USB_Notification_NewPortEventHandler(ref USB_Data port);
    public delegate void __USB_Notification_LostPortEventHandler(ref USB_Data port);

    /// <summary>The source interface the sinks implement.</summary>
    public interface __USB_Notification {
        void NewPort(ref USB_Data port);
        void LostPort(ref USB_Data port);
    }

    public interface __USB_Notification_Event {
        void add_NewPort(__USB_Notification_NewPortEventHandler handler);
        void remove_NewPort(__USB_Notification_NewPortEventHandler handler);
        void add_LostPort(__USB_Notification_LostPortEventHandler handler);
        void remove_LostPort(__USB_Notification_LostPortEventHandler handler);
    }

    public sealed class __USB_Notification_SinkHelper : __USB_Notification {
        public int m_dwCookie;
        public __USB_Notification_NewPortEventHandler m_NewPortDelegate;
        public __USB_Notification_LostPortEventHandler m_LostPortDelegate;

        public void NewPort(ref USB_Data port) {
            if (m_NewPortDelegate != null) { m_NewPortDelegate(ref port); }
        }

        public void LostPort(ref USB_Data port) {
            if (m_LostPortDelegate != null) { m_LostPortDelegate(ref port); }
        }
    }

    public interface USB_Data {
        int CommPort { get; set; }
    }

    public class USB_DataClass : USB_Data {
        public int CommPort { get; set; }
    }

    public class USB_NotificationClass : IConnectionPointContainer, IConnectionPoint {
        private readonly __USB_Notification_EventProvider m_Provider;
        private readonly Dictionary<int, __USB_Notification> m_Sinks = new Dictionary<int, __USB_Notification>();
        private int m_NextCookie = 1;
        private List<int> m_KnownPorts;
        private List<int> m_ListedPorts = new List<int>();
        private int m_ListIndex;
        private readonly System.Windows.Forms.Timer m_PollTimer = new System.Windows.Forms.Timer();

        public event __USB_Notification_NewPortEventHandler NewPort {
            add { m_Provider.add_NewPort(value); }
            remove { m_Provider.remove_NewPort(value); }
        }

        public event __USB_Notification_LostPortEventHandler LostPort {
            add { m_Provider.add_LostPort(value); }
            remove { m_Provider.remove_LostPort(value); }
        }

        public USB_NotificationClass() {
            m_Provider = new __USB_Notification_EventProvider(this);
            m_KnownPorts = ScanPorts();
            m_PollTimer.Interval = 1000;
            m_PollTimer.Tick += (sender, e) => ComparePorts();
            m_PollTimer.Enabled = true;
        }

        /// <summary>Takes the list of ports that Getnext then walks; returns how many there are.</summary>
        public byte GetCurrentPorts() {
            m_ListedPorts = ScanPorts();
            m_ListIndex = 0;
            return (byte)m_ListedPorts.Count;
        }

        public bool Getnext(ref USB_DataClass data) {
            if (m_ListIndex >= m_ListedPorts.Count) { return false; }
            data.CommPort = m_ListedPorts[m_ListIndex];
            m_ListIndex++;
            return true;
        }

        private static List<int> ScanPorts() {
            List<int> ports = new List<int>();
            foreach (string entry in Directory.GetFileSystemEntries(Directory.GetCurrentDirectory())) {
                Match m = Regex.Match(Path.GetFileName(entry), "^COM([0-9]+)$");
                if (m.Success) { ports.Add(int.Parse(m.Groups[1].Value)); }
            }
            ports.Sort();
            return ports;
        }

        private void ComparePorts() {
            List<int> now = ScanPorts();
            List<int> known = m_KnownPorts;
            m_KnownPorts = now;
            foreach (int port in now) {
                if (!known.Contains(port)) { Notify(port, true); }
            }
            foreach (int port in known) {
                if (!now.Contains(port)) { Notify(port, false); }
            }
        }

        private void Notify(int port, bool added) {
            foreach (__USB_Notification sink in new List<__USB_Notification>(m_Sinks.Values)) {
                USB_Data data = new USB_DataClass { CommPort = port };
                if (added) { sink.NewPort(ref data); } else { sink.LostPort(ref data); }
            }
        }

        // IConnectionPointContainer: this object is its only connection point.
        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) {
            // Any riid gets this object back here, while a COM container returns
            // CONNECT_E_NOCONNECTION for an interface it has no connection point for.
            ppCP = this;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) {
            // This throws here, while a COM container hands back an enumerator of its connection
            // points.
            throw new NotImplementedException();
        }

        // IConnectionPoint: advised sinks are kept by cookie.
        public void Advise(object pUnkSink, out int pdwCookie) {
            pdwCookie = m_NextCookie++;
            m_Sinks.Add(pdwCookie, (__USB_Notification)pUnkSink);
        }

        public void Unadvise(int dwCookie) {
            // An unknown cookie is ignored here, while COM's Unadvise reports
            // CONNECT_E_NOCONNECTION for it.
            m_Sinks.Remove(dwCookie);
        }

        public void GetConnectionInterface(out Guid pIID) {
            throw new NotImplementedException();
        }

        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) {
            throw new NotImplementedException();
        }

        public void EnumConnections(out IEnumConnections ppEnum) {
            throw new NotImplementedException();
        }
    }
}
