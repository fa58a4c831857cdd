using System;
using System.Runtime.CompilerServices;
using System.Net;
using System.Net.Sockets;
using System.Security.Permissions;

namespace Fenneza
{
    /// <summary>
    /// Keeps a single TCP connection and reads in a loop: a 12-byte header, then the payload whose
    /// size the header gives.
    /// </summary>
    public sealed class FennezaGateway
    {
        public delegate void DataSendHandler(FennezaPacket Packet, double ClockTick);
        public delegate void PacketErrorHandler(object sender, string str);
        public delegate void DataAvaliableHandler(FennezaPacket Packet, double ClockTick);

        public event DataSendHandler DataSent;
        public event DataAvaliableHandler DataAvaliable;
        public event PacketErrorHandler PacketError;

        protected TcpClient Server;
        private bool ReadyToSend;

        #region public
        public FennezaGateway(IPAddress IPAddr, int port)
        {

            try
            {
                ReadyToSend = true;
                Server = new TcpClient(IPAddr.ToString(), port);
                // A timeout of 0 means no receive timeout.
                Server.ReceiveTimeout = 0;
                ServerStream = Server.GetStream();
                RecvBuffer = new byte[HeaderSize];
                // The read loop starts here, so DataAvaliable handlers should be attached as early
                // as possible.
                ServerStream.BeginRead(RecvBuffer, 0, RecvBuffer.Length, new AsyncCallback(HeaderCallback), Server);
            }
            catch (Exception e)
            {
                throw new Exception("Can not establish the connection.", e);
            }
        }

        public void SendPacket(FennezaPacket Packet)
        {
            if (ReadyToSend)
            {
                // A copy is sent so later changes by the caller do not alter the packet given to
                // DataSent.
                OutgoingPacket = Packet.Copy();
                byte[] AsyncBuffer = OutgoingPacket.ToByteArray();
                ServerStream.BeginWrite(AsyncBuffer, 0, AsyncBuffer.Length, new AsyncCallback(SendCallback), OutgoingPacket);
            }
            else
            {
                throw new Exception("Socket not open.");
            }
        }

        public void Close()
        {
            ReadyToSend = false;
            ServerStream.Close();
            Server.Close();
        }

        #endregion

        #region private

        FennezaPacket IncomingPacket = new FennezaPacket();
        FennezaPacket OutgoingPacket = new FennezaPacket();

        protected NetworkStream ServerStream;
        protected byte HeaderSize = 12;
        private byte[] RecvBuffer;
        // How much of RecvBuffer the reads have filled so far.
        private int Received;

        /// <summary>
        /// Ends a read and tells whether RecvBuffer is now full. A short read goes on into the rest
        /// of the buffer with the same callback; 0 bytes is the far end's close, which ends the loop.
        /// </summary>
        private bool Filled(IAsyncResult ar, AsyncCallback Next, object State)
        {
            int Count = ServerStream.EndRead(ar);
            if (Count == 0) { return false; }
            Received += Count;
            if (Received < RecvBuffer.Length)
            {
                ServerStream.BeginRead(RecvBuffer, Received, RecvBuffer.Length - Received, Next, State);
                return false;
            }
            Received = 0;
            return true;
        }

        private void HeaderCallback(IAsyncResult ar)
        {
            // Once Close has run, the read it cut off ends the loop.
            if (!ReadyToSend) { return; }
            try
            {
                if (!Filled(ar, new AsyncCallback(HeaderCallback), Server)) { return; }
                //Parse header & get payload length
                Int16 payloadlength = IncomingPacket.ParseHeader(RecvBuffer);
                // The header buffer is swapped for a payload buffer sized by the header; the
                // callbacks rely on this field being replaced.
                RecvBuffer = new byte[payloadlength];

                //recv payload
                if (payloadlength > 0)
                {
                    ServerStream.BeginRead(RecvBuffer, 0, payloadlength, new AsyncCallback(PayloadCallback), IncomingPacket);
                }
                else
                {
                    //seek next header
                    RecvBuffer = new byte[HeaderSize];
                    ServerStream.BeginRead(RecvBuffer, 0, RecvBuffer.Length, new AsyncCallback(HeaderCallback), Server);
                }
            }
            catch (System.Exception e)
            {
                // After a bad header, reading starts again at the next 12 bytes; a stream that has
                // slipped out of alignment stays out. The caller is told of each error, and a lost
                // connection ends the loop.
                if (!ReadyToSend) { return; }
                if (PacketError != null) { PacketError(this, e.Message); }
                if (e is System.IO.IOException) { return; }
                Received = 0;
                RecvBuffer = new byte[HeaderSize];
                ServerStream.BeginRead(RecvBuffer, 0, RecvBuffer.Length, new AsyncCallback(HeaderCallback), Server);
            }

        }

        private void PayloadCallback(IAsyncResult ar)
        {
            FennezaPacket MyData = (FennezaPacket)ar.AsyncState;
            double ClockTickS;

            try
            {
                if (!Filled(ar, new AsyncCallback(PayloadCallback), MyData)) { return; }
                // Ticks are 100 ns, so this gives seconds with their fraction.
                ClockTickS = RTools.Util.HighResClock.NowTicks / 10000000.0;
                // Stores the payload as hex text, two chars per received byte.
                MyData.PayloadByteArray = RecvBuffer;
                // The next header goes into a packet of its own, so handlers keep this one.
                IncomingPacket = new FennezaPacket();
                RecvBuffer = new byte[HeaderSize];
                ServerStream.BeginRead(RecvBuffer, 0, HeaderSize, new AsyncCallback(HeaderCallback), Server);
            }
            catch (Exception e)
            {
                if (!ReadyToSend) { return; }
                // No one could catch a throw on the I/O thread; the caller is told instead.
                if (PacketError != null) { PacketError(this, "Invalid Payload. " + e.Message); }
                return;
            }
            // Raised on the I/O thread.
            if (DataAvaliable != null) { DataAvaliable(MyData, ClockTickS); }
        }

        private void SendCallback(IAsyncResult ar)
        {
            FennezaPacket MyData = (FennezaPacket)ar.AsyncState;
            try
            {
                ServerStream.EndWrite(ar);
            }
            catch (Exception e)
            {
                // A failed write is reported as an error, not as sent.
                if (PacketError != null) { PacketError(this, e.Message); }
                return;
            }
            if (DataSent != null) { DataSent(MyData, 0); }
        }
        #endregion
    }
}
