/*
 * Holds one packet of a binary protocol with a 12-byte header (type byte, option byte, 16-bit
 * payload length and two 32-bit timestamps, all big-endian), followed by the payload. ParseHeader
 * and ParsePacket fill the fields from bytes. ToByteArray builds bytes back from them, and the
 * string methods render the fields as hex text. The payload is a string whose form depends on how
 * it was set: ParsePacket stores one char per byte, and the PayloadByteArray setter stores two hex
 * digits per byte. ToByteArray reads it as hex digit pairs unless PayloadIsASCII is set. TypeSet
 * and OptionSet record whether Type and Option were given, and ToByteArray refuses to build until
 * both are.
 */
using System;
using System.Text;
namespace Fenneza
{
    public class FennezaPacket
    {
        protected FennezaPacketType mPacketType;
        /// <summary>
        /// Set to true only by the three-argument constructor, the Type setter or Copy. ParseHeader
        /// and ParsePacket write mPacketType directly and leave this flag as it was.
        /// </summary>
        private bool TypeSet;
        protected FennezaPacketOption mPacketOption;
        private bool OptionSet;
        protected string mPayload;
        /// <summary>
        /// Payload length read by ParseHeader and exposed through Lenght. ToByteArray does not use
        /// it and works the length out from Payload instead.
        /// </summary>
        protected Int16 mlength;
        protected int mTimeStampS;
        protected int mTimeStampmS;
        /// <summary>
        /// When false, ToByteArray reads Payload as pairs of hex digits. When true, it reads each
        /// character as one ASCII byte.
        /// </summary>
        public bool PayloadIsASCII = false;

        /// <summary>
        /// Type and Option stay unset, so both must be assigned before ToByteArray will build a
        /// packet made this way.
        /// </summary>
        public FennezaPacket()
        {
            mTimeStampS = 0;
            mTimeStampmS = 0;
            mPayload = "";
            TypeSet = false;
            OptionSet = false;
            PayloadIsASCII = false;
        }

        /// <summary>
        /// Marks Type and Option as set. mlength stays 0 here, because the wire length is computed
        /// from Payload when ToByteArray runs.
        /// </summary>
        public FennezaPacket(FennezaPacketType Type, FennezaPacketOption Option, string Payload)
        {
            mTimeStampS = 0;
            mTimeStampmS = 0;
            mPacketType = Type;
            TypeSet = true;
            mPacketOption = Option;
            OptionSet = true;
            PayloadIsASCII = false;

            try
            {
                // A null Payload makes ToString throw, which surfaces as the Invalid Payload
                // exception below.
                mPayload = Payload.ToString();
            }
            catch (Exception e)
            {
                throw new Exception("Invalid Payload");
            }

            mlength = 0;
        }

        /// <summary>
        /// Copies field by field, flags included, so a copy of a packet without Type or Option
        /// still cannot be serialised. Strings are immutable, so later assigning Payload on either
        /// packet does not reach the other.
        /// </summary>
        public FennezaPacket Copy()
        {
            FennezaPacket copy = new FennezaPacket();
            copy.mPacketType  = mPacketType;
            copy.mPayload = mPayload;
            copy.mTimeStampS = mTimeStampS;
            copy.mTimeStampmS = mTimeStampmS;
            copy.mPacketOption = mPacketOption;
            copy.OptionSet = OptionSet;
            copy.TypeSet = TypeSet;
            copy.mlength = mlength;
            copy.PayloadIsASCII = PayloadIsASCII;
            return copy;

        }
        ///<summary>
        ///Parses a byte[] representaion of an Fenneza Packet.
        ///</summary>
        ///<exception>Thrown when an input argument does not comply with the Fenneza Packet defenition.</exception>
        public void ParsePacket(byte[] Packet)
        {
            // Length is read as high * 256 + low; e.g. bytes 01 02 give 258.
            Int16 lengthbyte = (Int16)((Packet[2] * 256) + Packet[3]);

            // The array must be exactly the header plus the declared payload. For a length field
            // of 3 it needs 15 bytes; otherwise Invalid Packet is thrown.
            if (Packet.Length != (lengthbyte + 12))
            {
                throw new Exception("Invalid Packet");
            }

            try
            {
                mPacketType = (FennezaPacketType)Packet[0];
                mPacketOption = (FennezaPacketOption)Packet[1];
                // Bytes 4-7 hold the S timestamp and bytes 8-11 the mS one, as ToByteArray writes them.
                mTimeStampS = (Packet[4] * 16777216) + (Packet[5] * 65536) + (Packet[6] * 256) + Packet[7];
                mTimeStampmS = (Packet[8] * 16777216) + (Packet[9] * 65536) + (Packet[10] * 256) + Packet[11];
                mPayload = "";

                // Each payload byte becomes one char with the same code, so bytes 48 49 give the
                // payload "01". No hex encoding happens here, unlike in the PayloadByteArray
                // setter.
                for (int i = 12; i < Packet.Length; i++)
                {
                    mPayload += (char)Packet[i];
                }
            }
            catch (Exception e)
            {
                throw new Exception("Invalid Packet", e);
            }
        }

        ///<summary>
        ///Parses a byte[] representaion of an Fenneza Packet header.
        ///</summary>
        ///<exception>Thrown when an input argument does not comply with the Fenneza Packet defenition.</exception>
        public Int16 ParseHeader(byte[] Header)
        {
            // Only a full 12-byte header is accepted. The gateway's header buffer is 12 bytes to
            // match.
            if (Header.Length != 12)
            {
                throw new Exception("Invalid Packet");
            }

            try
            {
                mPacketType = (FennezaPacketType)Header[0];
                mPacketOption = (FennezaPacketOption)Header[1];

                // The same * 256 rule as ParsePacket applies.
                mlength = (Int16)((Header[2] * 256) + Header[3]);
                mTimeStampS = (Header[4] * 16777216) + (Header[5] * 65536) + (Header[6] * 256) + Header[7];
                mTimeStampmS = (Header[8] * 16777216) + (Header[9] * 65536) + (Header[10] * 256) + Header[11];

                // Clears any earlier payload so it cannot carry over. The caller reads the payload
                // separately and sets it afterwards.
                mPayload = "";

                // The returned length tells the caller how many payload bytes to read next. The
                // gateway reads that many and hands them to PayloadByteArray.
                return mlength;

            }
            catch (Exception e)
            {
                throw new Exception("Error in incoming packet header.", e);
            }
        }

        public byte[] ToByteArray()
        {
            try
            {
                // Both flags must be set, so a packet from the default constructor or from
                // ParseHeader alone fails here unless Type and Option were assigned. The Invalid
                // Packet thrown below is wrapped again by the outer catch.
                if (TypeSet && OptionSet)
                {
                    byte[] outpacket;
                    if (PayloadIsASCII)
                    {
                        // ASCII case, one byte per character. A payload "AB" gives 14 bytes, with
                        // bytes 2 and 3 set to 0 and 2.
                        Int16 packetlenght = (Int16)(Payload.Length + 12);
                        outpacket = new byte[packetlenght];
                        outpacket[2] = (byte)((Payload.Length >> 8) & 255);
                        outpacket[3] = (byte)(Payload.Length & 255);
                        int packetindex = 12;

                        byte[] PayloadString = System.Text.Encoding.ASCII.GetBytes(mPayload);

                        foreach (byte c in PayloadString)
                        {
                            outpacket[packetindex] = c;
                            packetindex++;
                        }
                    }
                    else
                    {
                        // Hex case, where every two characters make one byte. Payload "0A1B" gives
                        // 4 / 2 = 2 payload bytes and 14 in all, and the loop below writes 0x0A
                        // and 0x1B to bytes 12 and 13.
                        Int16 packetlenght = (Int16)(Payload.Length / 2 + 12);
                        outpacket = new byte[packetlenght];
                        outpacket[2] = (byte)((Payload.Length / 2) >> 8 & 255);
                        outpacket[3] = (byte)((Payload.Length / 2) & 255);
                        int packetindex = 0;

                        // The loop runs only while a full pair of characters remains, so with an
                        // odd length the last digit is left out. "ABC" yields one byte, 0xAB.
                        while ((packetindex * 2) < (Payload.Length - 1))
                        {
                            // Non-hex characters count as 0 through HexStr_Byte instead of raising
                            // an error, so "G1" becomes 0x01.
                            ConvertHexStrToInt(Payload.Substring((packetindex * 2), 2), ref outpacket[packetindex + 12]);
                            packetindex++;
                        }
                    }


                    //next byte[0] - type field
                    outpacket[0] = (byte)mPacketType;

                    //next byte[1] - option field
                    outpacket[1] = (byte)mPacketOption;

                    //next byte[2-3] - packet length field
                    //already done above

                    //next byte[4-7] - time stamp S
                    outpacket[4] = (byte)(mTimeStampS >> 24);
                    // The byte cast keeps only the low eight bits of each shift, so 0x01020304 is
                    // written as 01 02 03 04, the order ParseHeader reads back.
                    outpacket[5] = (byte)(mTimeStampS >> 16);
                    outpacket[6] = (byte)(mTimeStampS >> 8);
                    outpacket[7] = (byte)mTimeStampS;

                    //next byte[8-11] - time stamp mS
                    outpacket[8] = (byte)(mTimeStampmS >> 24);
                    outpacket[9] = (byte)(mTimeStampmS >> 16);
                    outpacket[10] = (byte)(mTimeStampmS >> 8);
                    outpacket[11] = (byte)mTimeStampmS;

                    return outpacket;
                }
                else
                {
                    throw new Exception("Invalid Packet");
                }
            }
            catch (Exception e)
            {
                throw new Exception("Invalid Packet", e);
            }
        }

        /// <summary>
        /// Type and option print as two hex digits each and the timestamps with at least four,
        /// followed by Payload as it stands. There is no length field here, unlike GetHexString. A
        /// timestamp of 0x12345 prints all five digits, so the string grows.
        /// </summary>
        public override string ToString()
        {
            string tempstr = ((byte)mPacketType).ToString("X2");
            tempstr += ((byte)mPacketOption).ToString("X2");
            tempstr += TimeStampS.ToString("X4");
            tempstr += TimeStampmS.ToString("X4");
            tempstr += Payload;
            return tempstr;
        }

        /// <summary>
        /// Like ToString, but the payload character count is inserted as at least four hex digits,
        /// and each payload character is written as two hex digits of its ASCII byte. Payload "AB"
        /// adds 0002 and then 4142.
        /// </summary>
        public string GetHexString()
        {


            try
            {
                string tempstr = ((byte)mPacketType).ToString("X2");
                tempstr += ((byte)mPacketOption).ToString("X2");
                tempstr += Payload.Length.ToString("X4");
                tempstr += TimeStampS.ToString("X4");
                tempstr += TimeStampmS.ToString("X4");
                byte[] PayloadString = System.Text.Encoding.ASCII.GetBytes(mPayload);

                foreach (byte c in PayloadString)
                {
                    tempstr += c.ToString("X2");

                }
                return tempstr;
            }
            catch (Exception e)
            {
                throw new Exception("Invalid String");
            }
        }

        ///<summary>
        ///Generates a string in 59 mesh format: 00<HEX CHARACTER COUNT - 1 BYTE><DATA><04> 
        ///</summary>
        public string GetMeshPacketASCIIString()
        {
            // An empty payload produces an empty string, not a frame.
            if (mPayload == "")
            {
                return "";
            }
            else
            {
                // Payload "HELLO" gives "0005HELLO04". A count above 255 prints more than two
                // digits, for example 256 as "100", so the count field widens.
                return "00" + Payload.Length.ToString("X2") + Payload + "04";
            }
        }

        public FennezaPacketType Type
        {
            get { return mPacketType; }
            set
            {
                mPacketType = value;
                TypeSet = true;
            }
        }

        public FennezaPacketOption Option
        {
            get { return mPacketOption; }
            set
            {
                mPacketOption = value;
                OptionSet = true;
            }

        }

        public int TimeStampS { get { return mTimeStampS; } set { mTimeStampS = value; } }
        public int TimeStampmS { get { return mTimeStampmS; } set { mTimeStampmS = value; } }
        public string Payload { get { return mPayload; } set { mPayload = value; } }

        /// <summary>
        /// The getter casts each payload char to a byte, keeping its low eight bits. The setter
        /// stores each byte as two upper-case hex digits, so 0x0A 0xFF become "0AFF", which the hex
        /// branch of ToByteArray turns back into the same two bytes.
        /// </summary>
        public byte[] PayloadByteArray
        {
            get
            {
                byte[] tempbyte = new byte[mPayload.Length];
                int index = 0;

                foreach (char c in mPayload)
                {
                    tempbyte[index] = (byte)c;
                    index++;
                }
                return tempbyte;
            }

            set
            {
                mPayload = "";
                foreach (byte c in value)
                {
                    mPayload += c.ToString("X2");
                }
            }
        }
        /// <summary>
        /// Returns the length last read by ParseHeader or carried over by Copy. It is 0 for packets
        /// from either constructor, whatever their payload.
        /// </summary>
        public Int16 Lenght { get { return (mlength); } }

        /// <summary>
        /// Sums each digit times 16 to the power of its place from the right, so "1F" gives 1*16 +
        /// 15 = 31. value is written on every pass and ends as the full sum. An empty string leaves
        /// it unchanged.
        /// </summary>
        protected void ConvertHexStrToInt(string Hex, ref int value)
        {
            int tempval = 0;
            byte tempbyte = 0;
            for (byte c = 0; c < Hex.Length; c++)
            {
                HexStr_Byte(Hex.Substring(c, 1), ref tempbyte);
                tempval += ((int)(Math.Pow(16, (Hex.Length - c - 1))) * tempbyte);
                value = tempval;
            }
        }

        /// <summary>
        /// Works on an int copy and casts back, so a result above 255 keeps only its low eight
        /// bits. With two digits the result always fits in a byte.
        /// </summary>
        protected void ConvertHexStrToInt(string Hex, ref byte value)
        {
            int tempval = value;
            ConvertHexStrToInt(Hex, ref tempval);
            value = (byte)tempval;
        }
        /// <summary>
        /// Maps one hex digit, upper or lower case, to its value. Anything else, including an empty
        /// or longer string, gives 0.
        /// </summary>
        private void HexStr_Byte(string Input, ref byte Output)
        {


            switch (Input)
            {
                case "0":
                    {
                        Output = 0;
                        break;
                    }
                case "1":
                    {
                        Output = 1;
                        break;
                    }
                case "2":
                    {
                        Output = 2;
                        break;
                    }
                case "3":
                    {
                        Output = 3;
                        break;
                    }
                case "4":
                    {
                        Output = 4;
                        break;
                    }
                case "5":
                    {
                        Output = 5;
                        break;
                    }
                case "6":
                    {
                        Output = 6;
                        break;
                    }
                case "7":
                    {
                        Output = 7;
                        break;
                    }
                case "8":
                    {
                        Output = 8;
                        break;
                    }
                case "9":
                    {
                        Output = 9;
                        break;
                    }
                case "A":
                    {
                        Output = 10;
                        break;
                    }
                case "a":
                    {
                        Output = 10;
                        break;
                    }
                case "B":
                    {
                        Output = 11;
                        break;
                    }
                case "b":
                    {
                        Output = 11;
                        break;
                    }
                case "C":
                    {
                        Output = 12;
                        break;
                    }
                case "c":
                    {
                        Output = 12;
                        break;
                    }
                case "D":
                    {
                        Output = 13;
                        break;
                    }
                case "d":
                    {
                        Output = 13;
                        break;
                    }
                case "E":
                    {
                        Output = 14;
                        break;
                    }
                case "e":
                    {
                        Output = 14;
                        break;
                    }
                case "F":
                    {
                        Output = 15;
                        break;
                    }
                case "f":
                    {
                        Output = 15;
                        break;
                    }
                default:
                    {
                        Output = 0;
                        break;
                    }
            }

        }
    }
}
