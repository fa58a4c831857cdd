/*
 * Creates a COM31 entry in the working folder and waits for USB_NotificationClass to report it
 * through NewPort. It then checks that GetCurrentPorts and Getnext list the port, deletes the
 * entry and waits for LostPort.
 */
using System.Collections.Generic;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using USB_SiLabs;
using Xunit;

[Collection("serial")]
public class UsbNotificationTests {
    [Fact]
    public void NewPortHandlerHearsAComEntryThatAppears() {
        // The notifier's WinForms timer ticks only while messages are pumped on this thread, so
        // each wait below calls Application.DoEvents.
        var notifier = new USB_NotificationClass();
        var found = new List<int>();
        var lost = new List<int>();
        __USB_Notification_NewPortEventHandler onNew = (ref USB_Data port) => found.Add(port.CommPort);
        __USB_Notification_LostPortEventHandler onLost = (ref USB_Data port) => lost.Add(port.CommPort);
        notifier.NewPort += onNew;
        notifier.LostPort += onLost;
        File.WriteAllText("COM31", "");
        try {
            for (int i = 0; i < 300 && found.Count == 0; i++) { Application.DoEvents(); Thread.Sleep(10); }
            // Only {31} may be found, so no other COM entry may come or go meanwhile; the shared
            // serial collection keeps FramerTests' links out of this window.
            Assert.Equal(new[] { 31 }, found);

            var listed = new List<int>();
            var data = new USB_DataClass();
            // This rescans the folder and resets the walk, so Getnext starts from the first port.
            notifier.GetCurrentPorts();
            while (notifier.Getnext(ref data)) listed.Add(data.CommPort);
            Assert.Contains(31, listed);
        } finally {
            File.Delete("COM31");
        }
        for (int i = 0; i < 300 && lost.Count == 0; i++) { Application.DoEvents(); Thread.Sleep(10); }
        Assert.Equal(new[] { 31 }, lost);
    }
}
