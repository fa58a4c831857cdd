/*
 * Drives VersaMeshFramer and GenesisRFFramer through SerialDevice, whose COM<n> link in the
 * working folder is the name SerialPacket.Open builds from the port number. Each test uses its own
 * number and closes the framer in finally, before the device is disposed. By the test data, a
 * VersaMesh frame is 0x00, a length byte, that many bytes and then 0x04, handed on as upper-case
 * hex. A Genesis line runs from '[' to ']'.
 */
using System.Collections.Generic;
using System.IO.Ports;
using System.Text;
using System.Threading;
using ProtocolPackets;
using Xunit;

/// <summary>
/// xUnit runs the tests of one collection one at a time. UsbNotificationTests shares this
/// collection and expects only its own COM entry to appear and go.
/// </summary>
[Collection("serial")]
public class FramerTests {
    [Fact]
    public void VersaMeshFramerPutsHexOnTheWireAndFramesWhatComesBack() {
        using (var device = new SerialDevice(21))
        {
            var framer = new VersaMeshFramer();
            var sent = new List<string>();
            var frames = new List<string>();
            framer.DataSent += (str, tick) => sent.Add(str);
            framer.DataAvaliable += (str, tick) => frames.Add(str);
            framer.Open(21, 19200, 8, Parity.None, StopBits.One);
            try {
                // The hex text goes out as seven raw bytes, and DataSent reports the same text.
                framer.SendMessage("00050A810000" + "04");
                Assert.Equal(new byte[] { 0x00, 0x05, 0x0A, 0x81, 0x00, 0x00, 0x04 }, device.Read(7));
                Assert.Equal(new[] { "00050A81000004" }, sent);

                // Junk before the start byte is dropped; two frames in one read give two events.
                byte[] input = { 0xAA, 0xBB, 0x00, 0x02, 0x0A, 0x01, 0x04, 0x00, 0x03, 0xFF, 0x0A, 0x12, 0x04 };
                device.Write(input);
                SerialDevice.WaitUntil(() => frames.Count == 2);
                Assert.Equal(new[] { "00020A0104", "0003FF0A1204" }, frames);

                // A frame whose end byte is wrong, then zero lengths, are passed over; the frame after them comes out.
                device.Write(new byte[] { 0x00, 0x02, 0x0A, 0x01, 0x05, 0x00, 0x00, 0x00, 0x03, 0x0A, 0x01, 0x02, 0x04 });
                SerialDevice.WaitUntil(() => frames.Count == 3);
                Assert.Equal(new[] { "00020A0104", "0003FF0A1204", "00030A010204" }, frames);
            } finally {
                framer.Close();
            }
        }
    }

    [Fact]
    public void VersaMeshFramerWaitsForTheRestOfASplitFrame() {
        using (var device = new SerialDevice(22))
        {
            var framer = new VersaMeshFramer();
            var frames = new List<string>();
            framer.DataAvaliable += (str, tick) => frames.Add(str);
            framer.Open(22, 19200, 8, Parity.None, StopBits.One);
            try {
                device.Write(new byte[] { 0x00, 0x03, 0x01 });
                // The length 03 promises three bytes but only one has arrived, and this wait shows
                // that no frame comes out early.
                Thread.Sleep(200);
                Assert.Empty(frames);
                // The 00 here is a data byte inside the frame, not a new start, giving the frame
                // 00 03 01 05 00 04.
                device.Write(new byte[] { 0x05, 0x00, 0x04 });
                SerialDevice.WaitUntil(() => frames.Count == 1);
                Assert.Equal(new[] { "000301050004" }, frames);

                // With no DataSent handler a hex send still goes out.
                framer.SendMessage("00020A0104");
                Assert.Equal(new byte[] { 0x00, 0x02, 0x0A, 0x01, 0x04 }, device.Read(5));
            } finally {
                framer.Close();
            }
        }
    }

    [Fact]
    public void GenesisFramerDeliversEachBracketLine() {
        using (var device = new SerialDevice(23))
        {
            var framer = new GenesisRFFramer();
            var lines = new List<string>();
            framer.DataAvaliable += (str, tick) => lines.Add(str);
            framer.Open(23, 9600, 8, Parity.None, StopBits.One);
            try {
                // The text before '[' is dropped, and the newline after ']' is not part of the
                // delivered line.
                byte[] input = Encoding.ASCII.GetBytes("noise[0012 0A 06 1F]\n");
                device.Write(input);
                SerialDevice.WaitUntil(() => lines.Count == 1);
                Assert.Equal(new[] { "[0012 0A 06 1F]" }, lines);
            } finally {
                framer.Close();
            }
        }
    }
}
