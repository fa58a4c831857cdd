/*
 * Checks FennezaGateway against a TcpListener on a loopback port that plays the far end of the
 * connection. Packets given to SendPacket must reach the peer as their ToByteArray bytes. Bytes
 * the peer writes must come back as DataAvaliable packets, even when a header is split across
 * writes, and nothing more may be reported once the peer closes. The last test feeds ToByteArray
 * output straight into ParsePacket.
 */
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Fenneza;
using Xunit;

public class FennezaTests {
    [Fact]
    public void GatewaySendsPacketsAndHandsOnWhatTheGatewaySends() {
        // Port 0 lets the system choose a free port, and LocalEndpoint then gives that port to the
        // gateway.
        var listener = new TcpListener(IPAddress.Loopback, 0);
        listener.Start();
        try {
            // AcceptTcpClient below blocks until a client connects, so the test only goes on if
            // this constructor opens the connection.
            var gateway = new FennezaGateway(IPAddress.Loopback, ((IPEndPoint)listener.LocalEndpoint).Port);
            FennezaPacket received = null;
            var arrived = new ManualResetEvent(false);
            // The handler runs on another thread. It copies the packet and then signals, so the
            // asserts after WaitOne read a finished copy.
            gateway.DataAvaliable += (packet, tick) => { received = packet.Copy(); arrived.Set(); };
            // The gateway is closed at the end with its read pending; the read loop stops there.
            using (TcpClient peer = listener.AcceptTcpClient())
            {
                NetworkStream stream = peer.GetStream();
                // A missing or short packet then fails the test after five seconds instead of
                // hanging it.
                stream.ReadTimeout = 5000;

                var outgoing = new FennezaPacket(FennezaPacketType.CLI_INJECT, FennezaPacketOption.SNIFF_RFM, "0A1B") { TimeStampS = 7, TimeStampmS = 300 };
                gateway.SendPacket(outgoing);
                // The payload "0A1B" is two bytes, so the assert below requires the packet to
                // carry 12 bytes besides its payload.
                byte[] wire = new byte[14];
                // Read may return fewer bytes than asked for, so it is repeated until all 14 have
                // arrived.
                for (int got = 0; got < wire.Length; ) got += stream.Read(wire, got, wire.Length - got);
                Assert.Equal(outgoing.ToByteArray(), wire);

                // More than 255 payload bytes, so the length's high byte counts.
                var incoming = new FennezaPacket(FennezaPacketType.MNM_Packet, FennezaPacketOption.SNIFF_QSA, new string('5', 598) + "C3") { TimeStampS = 0x01020304, TimeStampmS = 0x00FF0001 };
                // 600 hex digits make 300 bytes, which is 0x012C, so the length's high byte is 01.
                // Every byte of the two timestamps differs, so a swapped or dropped byte fails the
                // asserts.
                byte[] bytes = incoming.ToByteArray();
                stream.Write(bytes, 0, bytes.Length);
                Assert.True(arrived.WaitOne(5000));
                gateway.Close();
            }
            Assert.Equal(FennezaPacketType.MNM_Packet, received.Type);
            Assert.Equal(FennezaPacketOption.SNIFF_QSA, received.Option);
            Assert.Equal(0x01020304, received.TimeStampS);
            Assert.Equal(0x00FF0001, received.TimeStampmS);
            // Lenght counts payload bytes, not hex digits: 600 digits give 300.
            Assert.Equal(300, received.Lenght);
            Assert.Equal(new string('5', 598) + "C3", received.Payload);
        } finally {
            listener.Stop();
        }
    }

    [Fact]
    public void GatewayReadsWholePacketsHoweverTheyArriveAndStopsAtTheFarEndsClose() {
        var listener = new TcpListener(IPAddress.Loopback, 0);
        listener.Start();
        try {
            var gateway = new FennezaGateway(IPAddress.Loopback, ((IPEndPoint)listener.LocalEndpoint).Port);
            var errors = new System.Collections.Generic.List<string>();
            // errors must stay empty at the end, so neither the dropped first packet, the split
            // header nor the peer's close may be reported through PacketError.
            gateway.PacketError += (sender, str) => errors.Add(str);
            // A BlockingCollection is used because handler threads add to it while the test thread
            // waits on TryTake with a timeout.
            var packets = new System.Collections.Concurrent.BlockingCollection<FennezaPacket>();
            using (TcpClient peer = listener.AcceptTcpClient())
            {
                NetworkStream stream = peer.GetStream();
                byte[] first = new FennezaPacket(FennezaPacketType.MNM_Packet, FennezaPacketOption.SNIFF_QSA, "11").ToByteArray();
                byte[] second = new FennezaPacket(FennezaPacketType.MNM_Packet, FennezaPacketOption.SNIFF_QSA, "2222").ToByteArray();
                byte[] third = new FennezaPacket(FennezaPacketType.MNM_Packet, FennezaPacketOption.SNIFF_QSA, "33").ToByteArray();

                // A packet before any handler is attached is passed over.
                stream.Write(first, 0, first.Length);
                // The pause lets the gateway read and drop the first packet before the handler is
                // attached. Without it, "11" could reach the handler and break the payload check.
                Thread.Sleep(300);
                // A handler that keeps the packet to show it later, as a window does, keeps its own.
                gateway.DataAvaliable += (packet, tick) => packets.Add(packet);

                // A header cut in two segments.
                stream.Write(second, 0, 5);
                stream.Flush();
                // The flush and the pause make the first five bytes likely to arrive on their own,
                // so the gateway must hold a partial header until the rest comes.
                Thread.Sleep(200);
                stream.Write(second, 5, second.Length - 5);
                // The third packet follows at once, so the tail of the second and all of the third
                // may come in one read, which must still give two packets.
                stream.Write(third, 0, third.Length);
                // Handlers run on I/O threads, so the two may come in either order.
                FennezaPacket got, other;
                Assert.True(packets.TryTake(out got, 5000));
                Assert.True(packets.TryTake(out other, 5000));
                Assert.Equal(new[] { "2222", "33" }, new[] { got.Payload, other.Payload }.OrderBy(p => p));
            }
            // The far end's close ends the read loop: nothing more is parsed or reported.
            Thread.Sleep(300);
            // The empty collection shows nothing was delivered after the two packets taken, and
            // the empty list shows the close was not reported as an error.
            Assert.Empty(errors);
            Assert.Equal(0, packets.Count);
            gateway.Close();
        } finally {
            listener.Stop();
        }
    }

    [Fact]
    public void ParsePacketReadsWhatToByteArrayWrites() {
        // 258 is 0x0102 and 65537 is 0x00010001, so neither timestamp round-trips if only its low
        // byte is kept.
        var packet = new FennezaPacket(FennezaPacketType.CLI_AUTH, FennezaPacketOption.SNIFF_BOTH, "ABC") { PayloadIsASCII = true, TimeStampS = 258, TimeStampmS = 65537 };
        var parsed = new FennezaPacket();
        parsed.ParsePacket(packet.ToByteArray());
        Assert.Equal(258, parsed.TimeStampS);
        Assert.Equal(65537, parsed.TimeStampmS);
        Assert.Equal("ABC", parsed.Payload);

        byte[] shortPacket = packet.ToByteArray();
        // With its last byte dropped, the packet is shorter than it claims to be. Assert.Throws
        // passes only for System.Exception itself, not for a subclass.
        System.Array.Resize(ref shortPacket, shortPacket.Length - 1);
        Assert.Throws<System.Exception>(() => new FennezaPacket().ParsePacket(shortPacket));
    }
}
