using System;

namespace ProtocolPackets
{
	/// <summary>
	/// This abstract class defines all of the common variables and methods for the 
	/// other 4 packet type classes: Instruction, Response, Sensor Data and message Output.
	/// </summary>
	public abstract class DefaultPacket
	{
		/// <summary>
		/// Every outgoing packet starts with this byte, written as the two hex characters "00".
		/// </summary>
		protected const byte startbyte = 0x00;
		/// <summary>
		/// Every outgoing packet ends with this byte, written as "04".
		/// </summary>
		protected const byte endbyte = 0x04;

		/// <summary>
		/// Default Constructor 
		/// </summary>
		public DefaultPacket()
		{}

		/// <summary>
		/// Used to convert a string representing a hexadecimal value passed 
		/// into an integer.
		/// </summary>
		/// <param name="Hex">string in Hexidecimal format</param>
		/// <param name="value">integer passed to function</param>
		protected void ConvertHexStrToInt(string Hex, ref int value)
		{
			string input;
			int interger = 0;
			byte temp_val = 0;

			// Each character is one hex digit weighted by 16 to the power of its distance from the
			// right end. For example, "1A" gives 1*16 + 10 = 26. An empty string runs no
			// iterations and leaves value as it was.
			for(byte i = 0;i< Hex.Length;i++)
			{
				input = Hex.Substring(i,1);
				
				try
				{
					HexStr_Byte(input, ref temp_val);	
					// Math.Pow returns a double, so the weight is cast back to int before it is
					// multiplied by the digit.
					interger = interger + (int)(Math.Pow(16,(Hex.Length-i-1))) * temp_val;
					// value is updated after every digit, so it always holds the total of the
					// digits read so far.
					value = interger;
				}
				catch(HexException Hex_Except2)
				{
					// The exception is tagged with the whole input string, not just the single bad
					// character that HexStr_Byte reported.
					Hex_Except2.InvalidString = Hex;
					throw Hex_Except2;
				}				
			}
		}

		/// <summary>
		/// Used to convert a string representing a hexadecimal value passed 
		/// into an unsigned short.
		/// </summary>
		/// <param name="Hex">string in Hexidecimal format</param>
		/// <param name="value">ushort passed to function</param>
		protected void ConvertHexStrToInt(string Hex, ref ushort value)
		{
			// Starting from the caller's current value means an empty string leaves that value
			// unchanged.
			int temp_val = value;

			try
			{	
				ConvertHexStrToInt(Hex, ref temp_val);
				// The cast keeps only the low 16 bits. For example, "1FFFF" ends up as 0xFFFF.
				value = (ushort)temp_val;
			}
			catch(HexException Hex_Except2)
			{
				Hex_Except2.InvalidString = Hex;
				throw Hex_Except2;
			}				
		}

		/// <summary>
		/// Used to convert a string representing a hexadecimal value passed 
		/// into an unsigned char.
		/// </summary>
		/// <param name="Hex">string in Hexidecimal format</param>
		/// <param name="value">byte passed to function</param>
		protected void ConvertHexStrToInt(string Hex, ref byte value)
		{
			// Starting from the caller's current value means an empty string leaves that value
			// unchanged.
			int temp_val = value;

			try
			{	
				ConvertHexStrToInt(Hex, ref temp_val);
				// The cast keeps only the low 8 bits. For example, "1FF" ends up as 0xFF.
				value = (byte)temp_val;
			}
			catch(HexException Hex_Except2)
			{
				Hex_Except2.InvalidString = Hex;
				throw Hex_Except2;
			}				
		}

		/// <summary>
		/// Used to convert an integer into a string with the hexidecimal format.
		/// </summary>
		/// <param name="value">integer to convert</param>
		/// <returns>string with hex representation of integer passed as parameter</returns>
		protected string ConvertInttoHexStr(int value)
		{
			int i;
			string strVal = "";

			// Leading zeros are added until the text is 8 digits long, the width of a 32-bit
			// value. For example, 26 becomes "0000001A". A negative value already formats to 8
			// digits, so it gets no padding.
			for(i = value.ToString("X").Length;i < 8;i++)
			{
				strVal = strVal+"0";
			}
			
			strVal = strVal + value.ToString("X");


			return strVal;
		}

		/// <summary>
		/// Used to convert an integer into a string with the hexidecimal format.
		/// </summary>
		/// <param name="value">integer to convert</param>
		/// <returns>string with hex representation of integer passed as parameter</returns>
		protected string ConvertInttoHexStr(ushort value)
		{
			// Pads to a fixed 4 digits, the width of a 16-bit field. For example, 0x12 becomes
			// "0012".
			if(value.ToString("X").Length==1)
				return "000"+value.ToString("X");
			else if(value.ToString("X").Length==2)
				return "00"+value.ToString("X");
			else if(value.ToString("X").Length==3)
				return "0"+value.ToString("X");
			else
				return value.ToString("X");
		}

		/// <summary>
		/// Used to convert an integer into a string with the hexidecimal format.
		/// </summary>
		/// <param name="value">integer to convert</param>
		/// <returns>string with hex representation of integer passed as parameter</returns>
		protected string ConvertInttoHexStr(byte value)
		{
			// Pads to a fixed 2 digits, so every byte takes exactly two characters in a packet.
			// For example, 5 becomes "05".
			if(value.ToString("X").Length==1)
				return "0"+value.ToString("X");
			else
				return value.ToString("X");
		}

		/// <summary>
		/// Used to convert a string representing a hexadecimal value passed 
		/// into an unsigned char.
		/// </summary>
		/// <param name="Input">string in Hexidecimal format</param>
		/// <param name="Output">byte passed to function</param>
		private void HexStr_Byte(string Input, ref byte Output)
		{
			// Both upper- and lowercase digits are accepted here. Any other input, including a
			// string longer than one character, throws a HexException that carries the input.
			switch (Input)
			{
				case "0":
					Output = 0;
					break;

				case "1":
					Output = 1;
					break;

				case "2":
					Output = 2;
					break;

				case "3":
					Output = 3;
					break;

				case "4":
					Output = 4;
					break;

				case "5":
					Output = 5;
					break;

				case "6":
					Output = 6;
					break;

				case "7":
					Output = 7;
					break;

				case "8":
					Output = 8;
					break;

				case "9":
					Output = 9;
					break;

				case "A":			
					Output = 10;
					break;

				case "a":			
					Output = 10;
					break;

				case "B":			
					Output = 11;
					break;

				case "b":			
					Output = 11;
					break;

				case "C":			
					Output = 12;
					break;

				case "c":			
					Output = 12;
					break;

				case "D":			
					Output = 13;
					break;

				case "d":			
					Output = 13;
					break;

				case "E":			
					Output = 14;
					break;

				case "e":			
					Output = 14;
					break;

				case "F":			
					Output = 15;
				    break;

				case "f":			
					Output = 15;
					break;

				default:
					throw new HexException(Input);
			}
		}

		/// <summary>
		/// Converts a hexadecimal string representing the type of command being sent.
		/// </summary>
		/// <param name="str">The hex string</param>
		/// <returns>A Operation code (Op_Codes)</returns>
		protected Op_Codes Convert_HexToOp_Codes(string str)
		{
			// Matching is on exact two-character uppercase text, so "0a" falls through to
			// CMD_NONE. No case maps "FE" to CMD_SENSOR, so it also yields CMD_NONE, the same
			// result as "00".
			switch(str)
			{
				case "00":
					return Op_Codes.CMD_NONE;
				case "01":
					return Op_Codes.CMD_GET;
				case "02":
					return Op_Codes.CMD_SET;
				case "03":
					return Op_Codes.CMD_MASTER;
				case "04":
					return Op_Codes.CMD_TRACE;
				case "05":
					return Op_Codes.CMD_BIND;
				case "06":
					return Op_Codes.CMD_SACK;
				case "07":
					return Op_Codes.CMD_SNACK;
				case "08":
					return Op_Codes.CMD_SENS;
				case "09":
					return Op_Codes.CMD_RESET;
				case "0A":
					return Op_Codes.CMD_LOCALE;
				case "0B":
					return Op_Codes.CMD_IO;
				case "0C":
					return Op_Codes.CMD_IOACK;
				case "0D":
					return Op_Codes.CMD_DAT;
				case "0E":
					return Op_Codes.CMD_DATACK;
				case "FF":
					return Op_Codes.CMD_OUTPUT;
				default:
					return Op_Codes.CMD_NONE;
			}
		}

		/// <summary>
		/// Converts a hexadecimal string representing the Paramters or Attributes.
		/// </summary>
		/// <param name="str">The hex string</param>
		/// <returns>Returns a Parameters_Attributes enumeration item</returns>
		protected Parameters_Attributes Convert_HexToParameters_Attributes(string str)
		{
			// Unknown or lowercase keys give NONE, which cannot be told apart from a real "00"
			// key.
			switch(str)
			{
				case "00":			
					return Parameters_Attributes.NONE;
				case "01":
					return Parameters_Attributes.PAR_LH;
				case "02":
					return Parameters_Attributes.ATTR_ESN;
				case "03":			
					return Parameters_Attributes.ATTR_MID;
				case "04":
					return Parameters_Attributes.PAR_NID;
				case "05":			
					return Parameters_Attributes.PAR_TARP_L;
				case "06":
					return Parameters_Attributes.PAR_TARP_S;
				case "07":
					return Parameters_Attributes.PAR_TARP_R;
				case "08":			
					return Parameters_Attributes.PAR_TARP_F;
				case "09":
					return Parameters_Attributes.PAR_BEAC;
				case "0A":			
					return Parameters_Attributes.PAR_CON;
				case "0B":			
					return Parameters_Attributes.PAR_RF;
				case "0C":			
					return Parameters_Attributes.PAR_ALRM_DONT;
				case "0D":
					return Parameters_Attributes.PAR_STAT_REP;
				case "0E":
					return Parameters_Attributes.PAR_RETRY;
				case "0F":			
					return Parameters_Attributes.PAR_AUTOACK;
				case "10":			
					return Parameters_Attributes.ATTR_UPTIME;
				case "11":
					return Parameters_Attributes.ATTR_BRIDGE;
				case "12":
					return Parameters_Attributes.ATTR_RSSI;
				case "13":
					return Parameters_Attributes.ATTR_MSG_COUNT_T;
				case "14":
					return Parameters_Attributes.PAR_RFPWR;
				case "15":
					return Parameters_Attributes.ATTR_MEM1;
				case "16":
					return Parameters_Attributes.ATTR_MEM2;
				case "17":
					return Parameters_Attributes.PAR_ENCR_M;
				case "18":
					return Parameters_Attributes.PAR_ENCR_K;
				case "19":			
					return Parameters_Attributes.PAR_ENCR_D;
				case "1A":
					return Parameters_Attributes.ATTR_SYSVER;
				case "1B":
					return Parameters_Attributes.ATTR_NHOOD;
				case "1C":			
					return Parameters_Attributes.PAR_BINDER;
				case "1D":
					return Parameters_Attributes.PAR_UART;
				case "1E":
					return Parameters_Attributes.PAR_CYC_CTRL;
				case "1F":
					return Parameters_Attributes.PAR_CYC_SLEEP;
				case "20":
					return Parameters_Attributes.PAR_CYC_M_SYNC;
				case "21":
					return Parameters_Attributes.PAR_CYC_M_REST;
				case "22":
					return Parameters_Attributes.ATTR_CYC_LEFT;
				case "23":
					return Parameters_Attributes.PAR_CMD_MODE;
				case "24":
					return Parameters_Attributes.PAR_UART_IN;
				case "25":
					return Parameters_Attributes.PAR_RSSI_THOLD;
				case "26":
					return Parameters_Attributes.PAR_TARP_D;
				case "27":
					return Parameters_Attributes.BRIDGE_ROUTER;
				case "28":
					return Parameters_Attributes.ENABLED;
				case "29":
					return Parameters_Attributes.SAVE_TO_FLASH;
				default:
					return Parameters_Attributes.NONE;
			}
		}

		/// <summary>
		/// Converts a hexadecimal string representing the return code of the 
		/// Response message.
		/// </summary>
		/// <param name="str">The hex string</param>
		/// <returns>Returns a return_Codes enumeration item</returns>
		protected return_Codes Convert_HexToreturn_Codes(string str)
		{
			// Unknown codes give RC_NONE, the same value as an explicit "FF".
			switch(str)
			{
				case "FF":			
					return return_Codes.RC_NONE;
				case "00":
					return return_Codes.RC_OK;
				case "01":			
					return return_Codes.RC_OKRET;
				case "02":			
					return return_Codes.RC_ERES;
				case "03":
					return return_Codes.RC_ENET;
				case "04":
					return return_Codes.RC_EMAS;
				case "05":
					return return_Codes.RC_ECMD;
				case "06":			
					return return_Codes.RC_EPAR;
				case "07":
					return return_Codes.RC_EVAL;
				case "08":			
					return return_Codes.RC_ELEN;
				case "09":			
					return return_Codes.RC_EADDR;
				default:
					return return_Codes.RC_NONE;
			}			
		}	

		/// <summary>
		/// Converts a hexadecimal string representing the output message.
		/// </summary>
		/// <param name="str">The hex string</param>
		/// <returns>Returns a OutputType enumeration item</returns>
		protected OutputType Convert_HexToOutputType(string str)
		{
			// "00" and every unlisted value give MSG_NONE.
			switch(str)
			{
				case "03":
					return OutputType.MSG_TRACEACK;
				case "06":			
					return OutputType.MSG_BINDREQ;
				case "08":			
					return OutputType.MSG_BR;
				case "09":
					return OutputType.MSG_ALRM;
				case "0A":
					return OutputType.MSG_ST;
				case "0E":			
					return OutputType.MSG_NHACK;
				case "10":
					return OutputType.MSG_TRACEFACK;
				case "12":			
					return OutputType.MSG_TRACEBACK;
				case "13":			
					return OutputType.MSG_IO;
				case "15":			
					return OutputType.MSG_DATA;
				case "16":			
					return OutputType.MSG_DATAACK;
				default:
					return OutputType.MSG_NONE;
			}
		}

		/// <summary>
		/// Converts a hexadecimal string representing the diagnostic level of the output message.
		/// </summary>
		/// <param name="str">The hex string</param>
		/// <returns>Returns a Diagnostic Level enumeration item</returns>
		protected DiagnosticLevel Convert_HexToDiagnosticLevel(string str)
		{
			// Unknown levels give System_Err, so they look the same as a real "00".
			switch(str)
			{
				case "00":
					return DiagnosticLevel.System_Err;
				case "01":
					return DiagnosticLevel.System_Msg;
				case "02":
					return DiagnosticLevel.Fatal_Err;
				case "08":			
					return DiagnosticLevel.Tarp_Err;
				case "09":
					return DiagnosticLevel.UART_Err;
				case "0A":
					return DiagnosticLevel.Debug_Msg;
				case "0E":
					return DiagnosticLevel.Memory_Err;
				case "0F":
					return DiagnosticLevel.Trace_Msg;
				default:
					return DiagnosticLevel.System_Err;
			}
		}

		/// <summary>
		/// Used to retrieve the description of the return code in an Response message.
		/// </summary>
		/// <param name="code">The type of message to be returned</param>
		/// <returns>A string containing a description of the message type</returns>
		public string GetCodeDesc(return_Codes code)
		{
			switch(code)
			{
				case return_Codes.RC_OK:			
					return "Successful";
				case return_Codes.RC_OKRET:			
					return "Successful, forced return";
				case return_Codes.RC_EADDR:			
					return "Error: bad address";
				case return_Codes.RC_ECMD:			
					return "Error: bad command";
				case return_Codes.RC_ELEN:			
					return "Error: bad length";
				case return_Codes.RC_EMAS:
					return "Error: no master";
				case return_Codes.RC_ENET:			
					return "Error: no network";
				case return_Codes.RC_EPAR:			
					return "Error: bad parameter";
				case return_Codes.RC_ERES:			
					return "Error: confused resource ";
				case return_Codes.RC_EVAL:			
					return "Error: bad value";
				case return_Codes.RC_NONE:			
					return "No Return Type";
				default:			
					return "Unknown";
			}
		}

		/// <summary>
		/// Used to retrieve the description of the Op Code in an Response message.
		/// </summary>
		/// <param name="code">The type of message to be returned</param>
		/// <returns>A string containing a description of the message type</returns>
		public string GetCodeDesc(Op_Codes code)
		{
			// Opcodes with no case here, such as CMD_IO and CMD_OUTPUT, are reported as "Unknown".
			switch(code)
			{
				case Op_Codes.CMD_GET:			
					return "Get numerious parameters and attributes.";
				case Op_Codes.CMD_SET:			
					return "Set numerious parameters.";
				case Op_Codes.CMD_MASTER:			
					return "Refresh pertinent data on targeted host(s), also designates the sender as the nets Master.";
				case Op_Codes.CMD_TRACE:			
					return "Round trip trace.";
				case Op_Codes.CMD_BIND:			
					return "Request or perform binding.";
				case Op_Codes.CMD_SACK:			
					return "Send status acknowledgment";
				case Op_Codes.CMD_SNACK:			
					return "Send status negative acknowledgment";
				case Op_Codes.CMD_SENS:			
					return "Find, read, add, delete an ESN (sensor)";
				case Op_Codes.CMD_RESET:			
					return "Various levels of (remote) resets.";
				case Op_Codes.CMD_LOCALE:			
					return "Returns local data (nodeid, ESN, master host).";
				case Op_Codes.CMD_NONE:			
					return "No opcode assigned.";
				default:			
					return "Unknown";
			}
		}

		/// <summary>
		/// Used to retrieve the description of the Paramters and Attributes portion in an 
		/// Response message.
		/// </summary>
		/// <param name="code">The type of message to be returned</param>
		/// <returns>A string containing a description of the message type</returns>
		public string GetCodeDesc(Parameters_Attributes code)
		{
			switch(code)
			{
				case Parameters_Attributes.PAR_LH:			
					return "Local host.";
				case Parameters_Attributes.ATTR_ESN:			
					return "Equipment serial number.";
				case Parameters_Attributes.ATTR_MID:			
					return "Master Id.";
				case Parameters_Attributes.PAR_NID:			
					return "Network Id.";
				case Parameters_Attributes.PAR_TARP_L:			
					return "Tarp parameter (level).";
				case Parameters_Attributes.PAR_TARP_S:			
					return "Tarp parameter (slack).";
				case Parameters_Attributes.PAR_TARP_R:			
					return "Tarp parameter (route recovery).";
				case Parameters_Attributes.PAR_TARP_F:			
					return "Tarp parameter (forwarding)";
				case Parameters_Attributes.PAR_BEAC:			
					return "Beacon frequency.";
				case Parameters_Attributes.PAR_CON:			
					return "Connectivity audit data (freq, warn, bad, missed";
				case Parameters_Attributes.PAR_RF:			
					return "Status txrx; 2bits: tx on/off, rx on/off.";
				case Parameters_Attributes.PAR_ALRM_DONT:			
					return "Optional 'don't tell' entryon the sensor node.";
				case Parameters_Attributes.PAR_STAT_REP:			
					return "Status report param (freq, pos/neg, time to next.";
				case Parameters_Attributes.PAR_RETRY:			
					return "# of tries, timeout for end to end reliability.";
				case Parameters_Attributes.PAR_AUTOACK:			
					return "Auto-acknowledgments (master).";
				case Parameters_Attributes.ATTR_UPTIME:			
					return "In seconds";
				case Parameters_Attributes.ATTR_BRIDGE:			
					return "# of registered ESNs, # of statuses reported.";
				case Parameters_Attributes.ATTR_RSSI:			
					return "Read RSSI of the last message sent by the Master.";
				case Parameters_Attributes.ATTR_MSG_COUNT_T:			
					return "Messaging counters (tarp_rcv,_snd,_fwd)";
				case Parameters_Attributes.PAR_RFPWR:			
					return "Power level(0-7, def.3)";
				case Parameters_Attributes.ATTR_MEM1:			
					return "Memory statistics (memfree, stackfree)";
				case Parameters_Attributes.ATTR_MEM2:			
					return "Memory statistics (maxfree, staticsize)";
				case Parameters_Attributes.PAR_ENCR_M:			
					return "Encryption mode.";
				case Parameters_Attributes.PAR_ENCR_K:			
					return "Encryption key.";
				case Parameters_Attributes.PAR_ENCR_D:			
					return "Encryption data (mode,key).";
				case Parameters_Attributes.ATTR_SYSVER:			
					return "System version, Sensor version";
				case Parameters_Attributes.ATTR_NHOOD:			
					return "Neighbors";
				case Parameters_Attributes.PAR_BINDER:			
					return "The node binds new nodes or not.";
				case Parameters_Attributes.PAR_UART:			
					return "UART speed.";
				case Parameters_Attributes.PAR_CYC_CTRL:			
					return "Duty cycle control.";
				case Parameters_Attributes.PAR_CYC_SLEEP:			
					return "Duty cycle sleep period.";
				case Parameters_Attributes.PAR_CYC_M_SYNC:			
					return "Duty cycle master sync period.";
				case Parameters_Attributes.PAR_CYC_M_REST:			
					return "Duty cycle master rest period.";
				case Parameters_Attributes.ATTR_CYC_LEFT:			
					return "Duty cycle current state.";
				case Parameters_Attributes.PAR_CMD_MODE:			
					return "Command mode/ data mode.";
				case Parameters_Attributes.PAR_UART_IN:			
					return "When 0, UART input is ignored.";
				case Parameters_Attributes.PAR_RSSI_THOLD:			
					return "RSSI threashold for SPD cache updates.";
				case Parameters_Attributes.PAR_TARP_D:			
					return "Drop Packets with weak RSSI.";
				default:			
					return "Unknown";
			}
		}

		/// <summary>
		/// Used to retrieve the description for the type of Output message sent
		/// by the Radar radar server.
		/// </summary>
		/// <param name="code">The type of message to be returned</param>
		/// <returns>A string containing a description of the message type</returns>
		public string GetCodeDesc(OutputType code)
		{
			// MSG_IO, MSG_DATA and MSG_DATAACK have no case here and are reported as "Unknown".
			switch(code)
			{
				case OutputType.MSG_TRACEACK:			
					return "Output from a 2 way trace.";
				case OutputType.MSG_BINDREQ:			
					return "Bind request.";
				case OutputType.MSG_BR:			
					return "Bridge report.";
				case OutputType.MSG_ALRM:			
					return "Sensor alarm.";
				case OutputType.MSG_ST:			
					return "Detailed bridge report.";
				case OutputType.MSG_NHACK:			
					return "Output from a neighbor hood command.";
				case OutputType.MSG_TRACEFACK:			
					return "Output from a to node trace.";
				case OutputType.MSG_TRACEBACK:			
					return "Output from a from node trace.";
				case OutputType.MSG_NONE:			
					return "No Message type.";
				default:			
					return "Unknown";
			}
		}
	}

	/// <summary>
	/// This class is to handle information relating to an Instruction command.
	/// </summary>
	public class Instruction : DefaultPacket 
	{
		/// <summary>
		/// member variable to hold length of the command
		/// </summary>
		protected byte m_Lenght;
		/// <summary>
		/// member to hold the Op Code
		/// </summary>
		protected Op_Codes m_opcode;
		/// <summary>
		/// member to hold the Operation reference
		/// </summary>
		protected byte m_opref;
		/// <summary>
		/// member to hold the Node ID
		/// </summary>
		protected ushort m_node_id;
		/// <summary>
		/// member to hold payload part 1
		/// </summary>
		protected Parameters_Attributes m_Payload_Cmd;
		/// <summary>
		/// member to hold payload part 2
		/// </summary>
		protected string m_Payload_Data;

		/// <summary>
		/// Default constructor 
		/// </summary>
		public Instruction()
		{
			// These defaults build a packet with opcode "00", reference "00", node "0000", no key
			// byte and no payload.
			m_opcode = Op_Codes.CMD_NONE;
			m_opref = 0;
			m_node_id = 0;
			m_Payload_Cmd = Parameters_Attributes.NONE;
			m_Payload_Data = "";
		}

		/// <summary>
		/// Performs a copy function on the entire Instruction message
		/// </summary>
		/// <returns></returns>
		public Instruction Copy()
		{
			Instruction temp = new Instruction();
			temp.m_node_id = m_node_id;
			temp.m_opcode = m_opcode;
			temp.m_opref = m_opref;
			temp.m_Payload_Cmd = m_Payload_Cmd;
			temp.m_Payload_Data = m_Payload_Data;

			return temp;
		}

		/// <summary>
		/// Used to set the opcode byte for the message
		/// </summary>
		public Op_Codes OpCode
		{
			set
			{
				m_opcode = value;
			}
			get
			{
				return m_opcode;
			}
		}

		/// <summary>
		/// To set and retrieve the operation reference for the message
		/// </summary>
		public string OpRef
		{
			set
			{
				try
				{
					// The conversion parses straight into m_opref, so on success the field keeps
					// the low 8 bits of the parsed value.
					this.ConvertHexStrToInt(value, ref m_opref);
				}
				catch(HexException exp)
				{
					// After a bad digit, the reference is reset to 0 before the exception is
					// rethrown.
					m_opref = 0;
					exp.InvalidString = value;
					throw exp;
				}
			}
			get
			{
				return this.ConvertInttoHexStr(m_opref);
			}
		}

		/// <summary>
		/// used to set the ID of the node this command is to be sent to.
		/// </summary>
		public string ToNode
		{
			set
			{
				try
				{
					// Node IDs are 16-bit values, so input longer than 4 digits keeps only its low
					// 16 bits.
					this.ConvertHexStrToInt(value, ref m_node_id);
				}
				catch(HexException exp)
				{
					m_node_id = 0;
					exp.InvalidString = value;
					throw exp;
				}
			}
			get
			{
				// Always gives 4 hex digits, which is the width that GetASCIIStr writes for the
				// node field.
				return this.ConvertInttoHexStr(m_node_id);
			}
		}

		/// <summary>
		/// Sets the first part of the payload
		/// </summary>
		public Parameters_Attributes PayloadCmd
		{
			set
			{
				m_Payload_Cmd = value;
			}
			get
			{
				return m_Payload_Cmd;
			}
		}

		/// <summary>
		/// Sets the second part of the payload. This is just a character string 
		/// and not an enumerated value because it acts as data to be directed 
		/// at the setting set by the PayloadCmd method.
		/// </summary>
		public string Payload
		{
			set
			{				
				// Odd-length data gets a leading zero so that the payload is a whole number of
				// bytes. For example, "ABC" becomes "0ABC". The text is uppercased so the packet
				// matches the uppercase hex used elsewhere.
				if(value.Length%2 !=0)
					m_Payload_Data = ("0"+value).ToUpper();
				else
					m_Payload_Data = value.ToUpper();
			}
		}
		
		/// <summary>
		/// Used to determine and return the length of the Instruction message.
		/// </summary>
		/// <returns>a string representing the total length of the Instruction 
		/// including itself as a hexadecimal value</returns>
		private string Calculate_Len()
		{
			// The count is in bytes, so each pair of payload characters adds one.
			byte temp_val = 4; // Start (1), End (1), Len (1), and opcode (1)

			// The key byte is counted only when a key is set, which matches when GetASCIIStr
			// writes it, except in the CMD_IO case below.
			if(m_Payload_Cmd!=Parameters_Attributes.NONE)
				temp_val ++; // The payload cmd value

			// Payload is held as hex text, two characters per byte. Since Payload always stores an
			// even length, the division has no remainder.
			temp_val += (byte)(m_Payload_Data.Length/2); // Add length of Payload		

			// CMD_IO always writes a key byte, even when the key is NONE (written as "00"). That
			// byte has to be counted here, because the branch above skipped it.
			if((m_opcode == Op_Codes.CMD_IO)&&(m_Payload_Cmd == Parameters_Attributes.NONE))
				temp_val ++; //IO Packet

			// Worked example: CMD_GET with a key and payload "0102" gives 4 + 1 + 2 = 7, written
			// as "07".
			return ConvertInttoHexStr(temp_val);				
		}

		/// <summary>
		/// Returns the entire instruction command as converted into a character string.
		/// </summary>
		/// <returns>a string representing the entire message in character format</returns>
		public string GetASCIIStr()
		{
			// Field order: start, length, opcode, reference, node, optional key, payload, end.
			// Parsers on both ends rely on these fixed offsets.
			string returnval = ConvertInttoHexStr(startbyte);
			returnval = returnval + this.Calculate_Len();
			returnval = returnval + this.ConvertInttoHexStr((byte)m_opcode);
			returnval = returnval + this.OpRef;
			returnval = returnval + this.ToNode;
			// This condition has to stay in step with the key-byte counting in Calculate_Len, or
			// the length byte will not match the text.
			if((m_opcode == Op_Codes.CMD_IO)||(m_Payload_Cmd != Parameters_Attributes.NONE))
					returnval = returnval + this.ConvertInttoHexStr((byte)m_Payload_Cmd);
			returnval = returnval + m_Payload_Data;			
			returnval = returnval + this.ConvertInttoHexStr(endbyte);

			return returnval;
		}
	}

	/// <summary>
	/// This class is used to define the Sensor Data Message.
	/// </summary>
	public class SensorData : DefaultPacket
	{		
		// Protected
		// These variable are initialized here as a safe guard against the possibility of 
		// new message that contain these values being added in the future while old software is 
		// still running.
		protected const byte m_lenght = 0x09;
		/// <summary>
		/// The type byte for sensor reports. IsSensor and ParseASCIIString look for it as "FE" at
		/// characters 4 and 5.
		/// </summary>
		protected const Op_Codes m_opcode = Op_Codes.CMD_SENSOR;
		/// <summary>
		/// Written as two zero bytes between the opcode and the ESN in getCmdStr.
		/// </summary>
		protected const string revision = "0000";
		protected int m_ESN;
		protected byte m_RSSI;
		protected byte m_Status;
		protected string m_ret_string;

		/// <summary>
		/// SensorDat constructor.  Sets ESN and Status to 0
		/// </summary>
		public SensorData()
		{
			m_ESN = 0;
			// The Status setter assigns the field directly, so this is the same as setting
			// m_Status.
			this.Status = 0;
			m_RSSI = 0;
		}
		
		/// <summary>
		/// Makes a copy of the current reference held by this object.
		/// </summary>
		/// <returns></returns>
		public SensorData Copy()
		{
			SensorData temp = new SensorData();
			temp.m_ESN = m_ESN;
			// The copy also carries the last parsed text, so GetASCIIStr on the copy returns the
			// same string.
			temp.m_ret_string = m_ret_string;
			temp.m_RSSI = m_RSSI;
			temp.m_Status = m_Status;

			return temp;
		}

		/// <summary>
		/// Used to retrieve the ASCII value of the command.
		/// </summary>
		/// <returns></returns>
		public string getCmdStr()
		{
			string returnval = ConvertInttoHexStr(startbyte);
			// A fixed length of 9 is written here, whatever the field contents are.
			returnval = returnval + ConvertInttoHexStr(m_lenght);
			returnval = returnval + ConvertInttoHexStr((byte)m_opcode);
			returnval = returnval + revision;
			// The int overload writes the ESN as 8 hex digits in the order it is stored in memory.
			returnval = returnval + this.ConvertInttoHexStr(m_ESN);	
			// Status and RSSI are bytes, so they use the 2-digit overload.
			returnval = returnval + this.ConvertInttoHexStr(this.Status);			
			returnval = returnval + this.ConvertInttoHexStr(m_RSSI);			
			returnval = returnval + ConvertInttoHexStr(endbyte);
			
			return returnval;
		}

		/// <summary>
		/// sets or retrieves the Equipment Serial Number
		/// </summary>
		public string ESN
		{
			set
			{
				// Short input is padded on the left to 8 digits. For example, "1A2B" becomes
				// "00001A2B".
				if(value.Length<=8)
					value = value.PadLeft(8, '0');
				// Only exactly 8 digits are accepted. Anything longer fails this test and sets the
				// ESN to 0 without throwing.
				if(value.Length==8)
				{
					// The four byte pairs are reversed before conversion. For example, "12345678"
					// is stored as 0x78563412.
					value = value.Substring(6,2).ToUpper() + value.Substring(4,2).ToUpper() + value.Substring(2,2).ToUpper() + value.Substring(0,2).ToUpper();

					try
					{
						this.ConvertHexStrToInt(value,ref m_ESN);
					}
					catch(HexException exp)
					{
						m_ESN = 0;
						exp.InvalidString = value;
						throw exp;
					}
				}
				else
				{
					m_ESN = 0;
				}
			}			
			get
			{
				// ToString("X") gives no more than 8 digits for an int, so after padding the text
				// is always exactly 8 characters.
				string tempstr = m_ESN.ToString("X");
				
				if(tempstr.Length<=8)
					tempstr = tempstr.PadLeft(8,'0');

				// The pairs are reversed again, so a value set through ESN reads back in its
				// original order. For example, 0x78563412 reads back as "12345678".
				return tempstr.Substring(6,2) + tempstr.Substring(4,2) + tempstr.Substring(2,2) + tempstr.Substring(0,2);
			}
		}

		/// <summary>
		/// sets or retrieves the Received Signal Strength Indicator
		/// </summary>
		public string RSSI
		{
			set
			{
				// Only exactly two hex characters are parsed. Any other length sets the RSSI to 0
				// without throwing.
				if(value.Length==2)
				{
					try
					{
						this.ConvertHexStrToInt(value.ToUpper(),ref m_RSSI);
					}
					catch(HexException exp)
					{
						m_RSSI = 0;
						exp.InvalidString = value;
						throw exp;
					}
				}
				else
				{
					m_RSSI = 0;
				}
			}			
			get
			{
				// Unlike the setter, this returns the value as a decimal string. For example, "1A"
				// reads back as "26".
				return m_RSSI.ToString();
			}
		}

		/// <summary>
		/// Used to determine the status for the defined stat.
		/// </summary>
		/// <param name="stat">SensorStatus value to compare against</param>
		/// <returns>true of the Status bit is set</returns>
		public bool IsStatus(SensorStatus stat)
		{			
			// Any bit shared between Status and the flag counts as set, so a flag value with
			// several bits matches if even one of them is set.
			if((Status & (byte)stat)==0)
				return false;
			return true;
		}

		/// <summary>
		/// Adds an status of SensorStatus type to the existing Status character.
		/// </summary>
		/// <param name="stat">Status code to be added.</param>
		public void AddStatus(SensorStatus stat)
		{
			// The flag is added only when none of its bits are set, so the addition cannot carry
			// into other bits and acts like a bitwise OR for single-bit flags.
			if((Status & (byte)stat)==0)
			{
				Status = (byte)(m_Status + (byte)stat);
			}
		}

		/// <summary>
		/// Removes the defined SensorStatus type from the Status character.
		/// </summary>
		/// <param name="stat">Status code to be removed</param>
		public void RemoveStatus(SensorStatus stat)
		{
			// The flag is subtracted only when its bit is present, so for single-bit flags this
			// clears just that bit and cannot underflow.
			if((Status & (byte)stat)!=0)
			{
				Status -= (byte)stat;				
			}
		}

		/// <summary>
		/// Zero out the Status character.
		/// </summary>
		public void ClearStatus()
		{
			this.Status = 0;
		}

		/// <summary>
		/// Sets or retrieves the status code.
		/// </summary>
		public byte Status
		{
			set
			{
				m_Status = value;
			}			
			get
			{
				return m_Status;
			}
		}

		/// <summary>
		/// This is used to make sure the incoming character string is a sensor data message.
		/// </summary>
		/// <param name="str">The string message</param>
		public bool IsSensor(string str)
		{
			// Characters 4 and 5 are the opcode, which comes after the start and length bytes.
			if(str.Length> 5)
			{
				if(str.Substring(4,2)!="FE")
				{
					// A string that is not a sensor report clears every field of this object as a
					// side effect.
					m_ESN = 0;
					m_ret_string = "";
					m_Status = 0;
					m_RSSI = 0;
					return false;
				}
				else
					return true;
			}
			else
			{
				return false;
			}
		}

		/// <summary>
		/// This method takes a message in string format and sets the internal variables with their 
		/// appropriate values.
		/// </summary>
		/// <param name="str">the message in ASCII form</param>
		public void ParseASCIIString(string str)
		{
			m_ret_string="";
			// A sensor report is exactly 12 bytes, which is 24 hex characters.
			if(str.Length!=24)
			{
				throw new InvalidTypeException(str);
			}
			// Characters 4 and 5 must be the sensor opcode "FE". Otherwise the message is
			// rejected, and m_ret_string is left empty.
			if(str.Substring(4,2)!="FE")
			{
				throw new InvalidTypeException(str);
			}

			m_ret_string = str;
			// Layout: 0-1 start, 2-3 length, 4-5 opcode, 6-9 revision, 10-17 ESN, 18-19 status,
			// 20-21 RSSI, 22-23 end. The ESN is stored in the order it is read, with no pair
			// reversal.
			this.ConvertHexStrToInt(str.Substring(10,8),ref m_ESN);
			this.ConvertHexStrToInt(str.Substring(20,2),ref m_RSSI);
			this.ConvertHexStrToInt(str.Substring(18,2),ref m_Status);
		}

		/// <summary>
		/// Retrieves the ASCII format of the message.
		/// </summary>
		/// <returns>ASCII string</returns>
		public string GetASCIIStr()
		{
			return m_ret_string;
		}
	}

	/// <summary>
	/// This object is used to define the Response message
	/// </summary>
	public class Response : DefaultPacket 
	{
		/// <summary>
		/// Protected member variables
		/// </summary>
		protected Op_Codes m_opcode;
		protected byte m_opref;
		protected return_Codes m_retcode;
		protected ushort m_node_id;
		protected Parameters_Attributes m_Payload_Cmd;
		protected string m_Payload_Data;
		protected string ret_string;
		
		/// <summary>
		/// This is the field that ParseASCIIString fills and that returnCode returns.
		/// </summary>
		protected return_Codes m_Ret;

		/// <summary>
		/// Constructor to initialize the enumerations "defaults" 
		/// </summary>
		public Response()
		{
			m_Ret = return_Codes.RC_NONE;
			ret_string = "";
		}

		/// <summary>
		/// This method returns the Op Code for this message
		/// </summary>
		public Op_Codes OpCode
		{
			get
			{
				return m_opcode;
			}
		}

		/// <summary>
		/// Returns a copy of this class.
		/// </summary>
		/// <returns></returns>
		public Response Copy()
		{
			Response temp = new Response();
			
			temp.ret_string = ret_string;
			temp.m_node_id = m_node_id;
			temp.m_opcode = m_opcode;
			temp.m_opref = m_opref;
			temp.m_Payload_Cmd = m_Payload_Cmd;
			temp.m_Payload_Data = m_Payload_Data;
			temp.m_Ret = m_Ret;
			temp.m_retcode = m_retcode;

			return temp;
		}

		/// <summary>
		/// Used to retrieve the operation reference for this Response message.
		/// </summary>
		public string OpRef
		{
			get
			{
				// The reference is written as two hex digits.
				return this.ConvertInttoHexStr(m_opref);
			}
		}

		/// <summary>
		/// Used to retrieve the return code for this Response message.
		/// </summary>
		public return_Codes returnCode
		{
			get
			{
				return m_Ret;
			}
		}

		/// <summary>
		/// Used to retrieve the node ID of the node this Response is coming from.
		/// </summary>
		public string FrmNode
		{
			get
			{
				return this.ConvertInttoHexStr(m_node_id);
			}
		}

		/// <summary>
		/// Used to retrieve the 2nd part of the payload for this Response.
		/// </summary>
		public string Payload
		{
			get
			{
				return m_Payload_Data;
			}
		}

		/// <summary>
		/// Used to retrieve the 1st part of the payload for this response.
		/// </summary>
		public Parameters_Attributes PayloadCmd
		{
			get
			{
				return m_Payload_Cmd;
			}
		}

		/// <summary>
		/// This is used to make sure the incoming character string is an Response message.
		/// </summary>
		/// <param name="str">The string message</param>
		public bool IsResponse(string str)
		{
			if(str.Length> 5)
			{
				// "FE" (sensor), "FF" (output) and "FD" are handled elsewhere. A match here clears
				// the parsed fields and returns false.
				if(str.Substring(4,2)== "FE" || str.Substring(4,2)=="FF" || str.Substring(4,2)=="FD")
				{
					ret_string="";
					m_opcode = Op_Codes.CMD_NONE;
					m_Ret = return_Codes.RC_NONE;
					m_node_id = 0;
					m_Payload_Cmd = Parameters_Attributes.NONE;
					m_Payload_Data = "";
					return false;
				}
				else
					return true;
			}
			else
			{
				return false;
			}
		}

		/// <summary>
		/// This method is used to read the contents of an ASCII message and convert the contents 
		/// to the appropriate variables of this class.
		/// </summary>
		/// <param name="str">The string to be converted</param>
		public void ParseASCIIString(string str)
		{
			if(this.IsResponse(str))
			{
				// Layout: 0-1 start, 2-3 length, 4-5 opcode, 6-7 reference, 8-9 return code, 10-13
				// node, then the payload, then the last two characters as the end byte.
				ret_string = str;
				m_opcode = Convert_HexToOp_Codes(str.Substring(4,2));
				this.ConvertHexStrToInt(str.Substring(6,2),ref m_opref);
				m_Ret = Convert_HexToreturn_Codes(str.Substring(8,2));
				this.ConvertHexStrToInt(str.Substring(10,4),ref m_node_id);
				// The payload is everything between the node field and the end byte. For example,
				// a 20-character string gives a 4-character payload starting at index 14.
				m_Payload_Data = str.Substring(14,str.Length-16);
				if(m_Payload_Data.Length>=2)
				{
					// Only GET, SET and IO replies carry a key as the first payload byte. For
					// these, the key is split off and the rest becomes the data.
					if(m_opcode == Op_Codes.CMD_GET || m_opcode==Op_Codes.CMD_SET || m_opcode==Op_Codes.CMD_IO)
					{
						m_Payload_Data = str.Substring(16,str.Length-18);
						m_Payload_Cmd = Convert_HexToParameters_Attributes(str.Substring(14,2));
					}
					else
					{
						m_Payload_Data = str.Substring(14,str.Length-16);
						m_Payload_Cmd = Parameters_Attributes.NONE;
					}
				}
				else
				{
					m_Payload_Data = str.Substring(14,str.Length-16);
					m_Payload_Cmd = Parameters_Attributes.NONE;
				}
			}
			else
			{
				// Opcodes that IsResponse rejects throw, after that call has already cleared the
				// fields.
				throw new InvalidTypeException(str);
			}
		}

		/// <summary>
		/// Used to retrieve the ASCII format of the message.
		/// </summary>
		/// <returns>A string of the message in ASCII form</returns>
		public string GetASCIIStr
		{
			get
			{
				return ret_string;
			}
		}	
	}

	/// <summary>
	/// This class is used to hold info on the output message.
	/// </summary>
	public class MessageOutput : DefaultPacket
	{			
		/// <summary>
		/// Protected variables
		/// </summary>
		protected Op_Codes m_opcode;
		protected OutputType m_type;
		protected string m_Payload_Data;
		protected string ret_string;
		
		/// <summary>
		/// Public get method to retrieve the status string
		/// </summary>
		public string Status
		{
			get
			{
				return m_Payload_Data;
			}
		}

		/// <summary>
		/// Performs a copy and returns a copy of the message. 
		/// </summary>
		/// <returns></returns>
		public MessageOutput Copy()
		{
			MessageOutput temp = new MessageOutput();
			temp.m_opcode = m_opcode;
			temp.m_Payload_Data = m_Payload_Data;
			temp.m_type = m_type;
			temp.ret_string = ret_string;
			
			return temp;
		}

		/// <summary>
		/// Returns the type of Output message.
		/// </summary>
		public OutputType type
		{
			get
			{
				return m_type;
			}
		}
		
		/// <summary>
		/// Returns the Op Code of this message.
		/// </summary>
		public Op_Codes Opcode
		{
			get
			{
				return m_opcode;
			}
		}

		/// <summary>
		/// Used to determine if this is the correct Output message.
		/// </summary>
		/// <param name="str">The string that contains the message</param>
		/// <returns></returns>
		public bool IsOutputMsg(string str)
		{
			if(str.Length> 5)
			{
				// Only opcode "FF" is accepted. Any other value clears the fields and returns
				// false.
				if(str.Substring(4,2)!="FF")
				{
					ret_string = "";
					m_opcode = Op_Codes.CMD_NONE;
					m_Payload_Data= "";
					return false;
				}
				else
				{
					return true;
				}
			}
			else
			{
				return false;
			}
		}

		/// <summary>
		/// Used to parse the ASCII message into the variables of this class.
		/// </summary>
		/// <param name="str">The message in ASCII form</param>
		public void ParseASCIIString(string str) 
		{
			// Any failure here, including a string too short for the substrings, is passed on to
			// the caller, and the fields keep whatever was assigned before the failing step.
			if(str.Substring(4,2)!="FF")
			{
				ret_string = "";
				throw new InvalidTypeException(str);
			}

			ret_string = str;
			m_opcode = Op_Codes.CMD_OUTPUT;
			// Characters 6 and 7 carry the output type. Unknown values become MSG_NONE.
			m_type = Convert_HexToOutputType(str.Substring(6,2));
			// The status text runs from index 8 up to the two-character end byte. For example,
			// a 14-character string yields 4 characters of status.
			m_Payload_Data = str.Substring(8,str.Length-10);
		}

		/// <summary>
		/// Used to retrieve the ASCII format from the class.
		/// </summary>
		/// <returns>a string containing the message</returns>
		public string GetASCIIStr
		{
			get
			{
				return ret_string;
			}
		}
	}

}
