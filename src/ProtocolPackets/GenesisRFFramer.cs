/*
 * Frames text lines that start with '[' from a serial port and raises each as a string, with a
 * HighResClock tick when timing is on or 0 otherwise. Each DataReceived event reads one line into
 * RecieveBuffer, drops anything before the first '[', cuts out the text up to the next newline and
 * raises it.
 */
using System;
using System.IO.Ports;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using RTools.Util;

namespace ProtocolPackets
{
    public sealed class GenesisRFFramer : SerialPacket
    {

        #region public



        public delegate void DataAvaliableHandler(string str, long ClockTick);

        public event DataAvaliableHandler DataAvaliable;

        public GenesisRFFramer()
        {
            RecieveBuffer = "";
        }
        #endregion
        #region private

        private string RecieveBuffer;

        protected override void RecieveBufferEvent(object sender, SerialDataReceivedEventArgs e)
        {
            try
            {
                long TimerTick;

                if (m_TimerOn)
                {
                    TimerTick = HighResClock.NowTicks;
                }
                else
                {
                    TimerTick = 0;
                }

                // ReadLine blocks until a line ends, so this handler may wait on the serial event
                // thread. ReadLine drops the "\n", so it is put back to mark the end of the line.
                RecieveBuffer += m_SerialPort.ReadLine() + "\n";
                string str = "";
                bool linefull = false;

                // Leading characters are dropped one at a time until '[' comes first. The buffer
                // is not empty on entry because a newline was just appended. If no '[' was read,
                // the buffer empties and the method returns without raising anything.
                while (RecieveBuffer.Substring(0, 1) != "[")
                {
                    RecieveBuffer = RecieveBuffer.Remove(0, 1);
                    if (RecieveBuffer.Length == 0) { return; }
                }


                for (Int16 i = 0; i <= RecieveBuffer.Length - 1; i++)
                {
                    if (RecieveBuffer.Substring(i, 1) != "\n")
                    {
                        str += RecieveBuffer.Substring(i, 1);
                    }
                    else
                    {
                        linefull = true;
                        break;
                    }
                }

                if (!linefull) { return; }

                if (linefull)
                {
                    // If text follows the newline, it is kept and the handler runs again on it.
                    // That call first reads a further line and raises its own result, so the later
                    // text is raised before this line.
                    if (str.Length < (RecieveBuffer.Length - 1))
                    {
                        RecieveBuffer = RecieveBuffer.Substring(str.Length + 1);
                        RecieveBufferEvent(sender, e);
                    }
                    else
                    {
                        RecieveBuffer = "";
                    }
                }

                DataAvaliable(str, TimerTick);
            }
            catch (Exception err)
            {
                // Any failure, including a read error, is shown in a message box and not rethrown.
                MessageBox.Show("Error: reciving Serial data.");
            }
        }
        #endregion
    }
}
