/*
 * Frames binary messages from a serial port and sends messages to it. In HexDec mode, the default,
 * received bytes build up in RecieveBuffer across events. A frame is a 0x00 start byte, a length
 * byte N, N data bytes and a 0x04 end byte, and each complete frame is raised as upper-case hex
 * text. In ASCII mode, whatever text is waiting is raised as it is. RecieveLen keeps a frame's
 * length from one event to the next while the rest of the frame is still arriving.
 */
using System;
using System.Collections;
using System.IO.Ports;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using RTools.Util;

namespace ProtocolPackets
{
    public sealed class VersaMeshFramer : SerialPacket
    {
        /// <summary>
        /// Length byte of the frame being assembled, 0 while none has been taken yet.
        /// </summary>
        private int RecieveLen;
        ArrayList RecieveBuffer = new ArrayList();

        #region public


        public delegate void DataSendHandler(string str, long ClockTick);
        public delegate void PacketErrorHandler(object sender, string str);
        public delegate void DataAvaliableHandler(string str, long ClockTick);

        public event DataSendHandler DataSent;
        public event DataAvaliableHandler DataAvaliable;
        public event PacketErrorHandler PacketError;


        public VersaMeshFramer()
        {
            m_TimerOn = false;
            RecieveLen = 0;
            AsciiorBinary = DataOptions.HexDec;
            RecieveBuffer.Clear();
        }

        /// <summary>
        /// In ASCII mode the string is written as text. Otherwise it is read as hex digits, so
        /// "0002AABB04" sends five bytes. DataSent is raised only in the hex case.
        /// </summary>
        public void SendMessage(string ASCIIstr)
        {
            long tickval;
            if (m_TimerOn)
            {
                tickval = HighResClock.NowTicks;
            }
            else
            {
                tickval = 0;
            }

            try
            {
                if (ASCII_Binary == DataOptions.ASCII)
                {
                    m_SerialPort.Write(ASCIIstr);
                }
                else
                {
                    byte[] outputstring = ToByteArray(ASCIIstr);
                    m_SerialPort.Write(outputstring, 0, outputstring.Length);
                    if (DataSent != null) { DataSent(ASCIIstr, tickval); }
                }
            }
            catch
            {
                throw new Exception("Invalid outgoing message.");
            }
        }
        #endregion

        #region private

        override protected void RecieveBufferEvent(object sender, SerialDataReceivedEventArgs e)
        {
            try
            {
                Int16 c;
                string tempstr = "";
                long TimerTick;

                if (m_TimerOn)
                {
                    TimerTick = HighResClock.NowTicks;
                }
                else
                {
                    TimerTick = 0;
                }

                if (ASCII_Binary == DataOptions.HexDec)
                {
                    // Drains every byte that is waiting, not just the one that raised the event.
                    while (m_SerialPort.BytesToRead != 0)
                    {
                        RecieveBuffer.Add((byte)m_SerialPort.ReadByte());
                    }

                    RecieveBuffer = findstartoftext(RecieveBuffer);

                    if (RecieveBuffer.Count == 0)
                    {
                        RecieveBuffer.Clear();
                        return;
                    }
                    else if (RecieveBuffer.Count < 3)
                    {
                        // With fewer than three bytes the frame cannot be judged yet, so they wait
                        // for the next event.
                        return;
                    }


                    if (RecieveLen == 0)
                    {
                        RecieveLen = (byte)RecieveBuffer[1];
                    }

                    // A length of 0 is not taken as a frame. The start byte is dropped and the
                    // search runs again on what is left.
                    if (RecieveLen == 0)
                    {
                        RecieveBuffer.RemoveAt(0);
                        // The recursive call frames what is left, so this call ends here.
                        RecieveBufferEvent(sender, e);
                        return;
                    }

                    // The whole frame is N + 3 bytes, and it waits until that many are buffered.
                    // With N = 2 it needs 5 bytes, and the end byte must be at index 4.
                    if ((RecieveLen + 3) > RecieveBuffer.Count)
                    {
                        return;
                    }
                    else if ((byte)RecieveBuffer[(RecieveLen + 2)] != 4)
                    {
                        // Not a frame: the search starts again after its start byte, with a new length.
                        RecieveBuffer.RemoveAt(0);
                        RecieveLen = 0;
                        RecieveBufferEvent(sender, e);
                        return;
                    }

                    // Takes the frame's N + 3 bytes off the front as two hex digits each, so 00 02
                    // AA BB 04 becomes "0002AABB04".
                    for (c = 0; c <= (RecieveLen + 2); c++)
                    {
                        try
                        {
                            tempstr += ((byte)RecieveBuffer[0]).ToString("X2");
                            RecieveBuffer.RemoveAt(0);
                        }
                        catch
                        {
                            object kk = RecieveBuffer[0];
                        }
                    }

                    // Reset before raising, so the next frame reads its own length byte.
                    RecieveLen = 0;

                    DataAvaliable(tempstr, TimerTick);

                    // Bytes after this frame may already hold another one, so the handler runs
                    // again to frame them.
                    if (RecieveBuffer.Count > 0)
                    {
                        RecieveBufferEvent(sender, e);
                    }
                }
                else
                {
                    tempstr = m_SerialPort.ReadExisting();
                    DataAvaliable(tempstr, TimerTick);
                }
            }
            catch (Exception err)
            {
                // While the port is open, an error drops all buffered bytes and shows a message
                // box. Once the port is closed, errors pass without notice.
                if (m_SerialPort.IsOpen)
                {
                    RecieveBuffer.Clear();
                    MessageBox.Show("Error: An error occured while reciveing serial data");
                }
            }
        }

        /// <summary>
        /// Removes bytes from the front of the list passed in until a 0x00 comes first, then
        /// returns the same list. With no 0x00 present, the list ends up empty.
        /// </summary>
        private ArrayList findstartoftext(ArrayList Bytelist)
        {
            bool flag = false;

            while (!flag)
            {
                if (Bytelist.Count >= 1)
                {
                    if ((byte)Bytelist[0] == 0x00)
                    {
                        flag = true;
                    }
                    else
                    {
                        Bytelist.RemoveAt(0);
                    }
                }
                else if (Bytelist.Count == 0)
                {
                    return Bytelist;
                }
            }

            return Bytelist;
        }
        #endregion

    }
}
