// Stand-in (stubs/serial; see README.md) for the members of System.IO.Ports.SerialPort that Mono lacks
// on Linux: its SerialPort never raises DataReceived, and it throws NotImplementedException when
// ReceivedBytesThreshold or DiscardNull is set. Compiled into ProtocolPackets when it is not built on
// Windows, so SerialPacket's m_SerialPort is this class; everything else is Mono's own SerialPort.
using System;
using System.IO;
using System.IO.Ports;
using System.Reflection;
using System.Threading;

namespace ProtocolPackets
{
    public class SerialPort : System.IO.Ports.SerialPort
    {
        public new event SerialDataReceivedEventHandler DataReceived;

        public new int ReceivedBytesThreshold { get; set; } = 1;

        public new bool DiscardNull { get; set; }

        /// <summary>
        /// Opens the port and starts a thread that raises DataReceived whenever ReceivedBytesThreshold
        /// bytes wait to be read, as Windows does on a thread of its own.
        /// </summary>
        public new void Open()
        {
            base.Open();
            new Thread(RaiseDataReceived) { IsBackground = true, Name = PortName + " DataReceived" }.Start();
        }

        private void RaiseDataReceived()
        {
            // The event arguments' constructor is internal to the framework.
            var chars = (SerialDataReceivedEventArgs)Activator.CreateInstance(typeof(SerialDataReceivedEventArgs),
                BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { SerialData.Chars }, null);
            try
            {
                while (IsOpen)
                {
                    SerialDataReceivedEventHandler handler = DataReceived;
                    if (handler != null && BytesToRead >= ReceivedBytesThreshold)
                    {
                        handler(this, chars);
                    }
                    else
                    {
                        Thread.Sleep(5);
                    }
                }
            }
            catch (Exception) when (!IsOpen)
            {
                // Close came between the check and the read: the thread ends with the port.
            }
            catch (IOException)
            {
                // The device end is gone (socat stopped, the cable pulled): nothing more arrives.
            }
        }
    }
}
