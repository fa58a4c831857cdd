/*
 * Base class for serial framers. It owns one SerialPort, configures and opens it, and routes every
 * DataReceived event to RecieveBufferEvent, which derived classes override to cut incoming data
 * into messages. It also holds the settings those overrides read, the timestamp switch and the
 * ASCII or binary mode. ToByteArray turns hex text into bytes for sending. Open must run before
 * any data is handled, and Close only closes a port that is open.
 */
using System;
using System.IO.Ports;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Runtime.CompilerServices;

namespace ProtocolPackets
{
    public abstract class SerialPacket
    {

        #region public

        public bool TimeStampEnabled { get { return (m_TimerOn); } set { m_TimerOn = value; } }
        public short PortId { get { return PortNumber; } }
        public DataOptions AsciiorBinary { get { return (ASCII_Binary); } set { ASCII_Binary = value; } }

        public bool IsOpen()
        {
            try
            {
                return m_SerialPort.IsOpen;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        public void Close()
        {
            try
            {
                if (IsOpen())
                {
                    m_SerialPort.Close();
                }
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// Calling Open on a port that is already open is an error: the port is closed and the call
        /// throws, so a second Open leaves the port shut.
        /// </summary>
        public void Open(short PortId, int baudRate, byte dataBits, Parity parity, StopBits stopBits)
        {
            try
            {
                if (!(IsOpen()))
                {
                    PortNumber = PortId;
                    // Port 0 is rejected. Like every failure here, it reaches the catch below,
                    // which closes the port and throws the same generic message without the
                    // original exception.
                    if (PortNumber == 0)
                    {
                        throw new Exception("Invalid Parameter.");
                    }

                    // Port 3 becomes "COM3".
                    m_SerialPort.PortName = "COM" + PortNumber;
                    m_SerialPort.BaudRate = baudRate;
                    m_SerialPort.Parity = parity;
                    m_SerialPort.DataBits = dataBits;
                    m_SerialPort.StopBits = stopBits;
                    m_SerialPort.RtsEnable = false;
                    // A threshold of 1 raises DataReceived as soon as any byte is waiting.
                    // Handlers therefore see data in small pieces and buffer it themselves.
                    m_SerialPort.ReceivedBytesThreshold = 1;
                    m_SerialPort.ReadBufferSize = 2000;
                    m_SerialPort.DiscardNull = false;
                    m_SerialPort.Open();
                    // The handler is attached after Open, so bytes that arrive before this line
                    // raise no event; it is attached once, however often the port is reopened.
                    m_SerialPort.DataReceived -= RecieveBufferEvent;
                    m_SerialPort.DataReceived += RecieveBufferEvent;
                }
                else
                {
                    m_SerialPort.Close();
                    throw new Exception("Error Occured while Opening Comm Port.");
                }
            }
            catch (Exception e)
            {
                m_SerialPort.Close();
                throw new Exception("Error Occured while Opening Comm Port.");
            }
        }
        #endregion

        #region protected


        protected SerialPort m_SerialPort = new SerialPort();
        protected short PortNumber;
        protected bool m_TimerOn;
        protected DataOptions ASCII_Binary;

        protected byte[] ToByteArray(string str)
        {
            try
            {

                // An odd-length string gets a trailing "0", so "ABC" becomes "ABC0" and yields
                // 0xAB, 0xC0.
                if ((str.Length % 2) == 1)
                {
                    str += "0";
                }

                byte[] outByte = new byte[str.Length / 2];

                for (short i = 0; i < (str.Length / 2); i++)
                {
                    // Each byte is the high digit times 16 plus the low digit. A lower-case or
                    // non-hex character makes CharToValue throw, which becomes Invalid String.
                    outByte[i] = (byte)((CharToValue(str.Substring(i * 2, 1)) * 16) + (CharToValue(str.Substring(i * 2 + 1, 1))));
                }
                return outByte;
            }
            catch
            {
                throw new Exception("Invalid String.");
            }
        }
        #endregion

        #region private


         /// <summary>
         /// Does nothing here. Framers override it, and Open attaches it to DataReceived.
         /// </summary>
         virtual protected void RecieveBufferEvent(object sender, SerialDataReceivedEventArgs e){ }

        /// <summary>
        /// Only upper-case hex digits are accepted, unlike HexStr_Byte in FennezaPacket, which
        /// also takes lower case.
        /// </summary>
        private byte CharToValue(string c)
        {
            switch (c)
            {
                case "0": return 0;

                case "1": return 1;

                case "2": return 2;

                case "3": return 3;

                case "4": return 4;

                case "5": return 5;

                case "6": return 6;

                case "7": return 7;

                case "8": return 8;

                case "9": return 9;

                case "A": return 10;

                case "B": return 11;

                case "C": return 12;

                case "D": return 13;

                case "E": return 14;

                case "F": return 15;

                default: throw new Exception("Invalid Byte Code.");
            }
        }
        #endregion
    }
}
