/*
 * Reads diagnostic packets sent as ASCII hex text and turns them into readable messages.
 * ParseASCIIString accepts only a string of 12 to 14 characters with "FD" at characters 4–5. It
 * then stores the whole string, a level taken from characters 6–7 and a four-character code from
 * characters 8–11. GetErrorMsg reads only those stored fields, so it reflects the last parse.
 * IsDiagnosticMsg checks just the "FD" marker and clears the stored string when the marker
 * differs. Rejected input raises InvalidTypeException carrying the string.
 */
using System;

namespace ProtocolPackets {
    public class Diagnostics : DefaultPacket {
        /// <summary>
        /// Set from characters 6–7 by ParseASCIIString; left unchanged when a length or type check
        /// rejects the string.
        /// </summary>
        protected DiagnosticLevel Level_Area;
        protected string Info_Val;
        /// <summary>
        /// Holds the last accepted string, or "" after a non-FD string or a too-short parse;
        /// GetErrorMsg treats "" as no errors.
        /// </summary>
        protected string ret_string;

        /// <summary>
        /// Copies only the three parsed fields into a new instance; the readonly fields get their
        /// usual initial values.
        /// </summary>
        public Diagnostics Copy() {
            Diagnostics copy = new Diagnostics();
            copy.Level_Area = this.Level_Area;
            copy.Info_Val = this.Info_Val;
            copy.ret_string = this.ret_string;
            return copy;
        }
        /// <summary>
        /// Gives the enum name of the stored level, not the raw hex pair.
        /// </summary>
        public string System {
            get {
                return Level_Area.ToString();
            }
        }

        /// <summary>
        /// Branches on the level, then matches the code exactly. A listed level with an unlisted
        /// code, or an unlisted level, falls through to "Invalid Error Code.". For example
        /// Fatal_Err with "C405" gives the OSS_Traceack_out text, while "C40A" gives the invalid
        /// text. A never-parsed instance has a null ret_string, which is not "", so it does not
        /// report "No Errors".
        /// </summary>
        public string GetErrorMsg() {
            if (ret_string == "") {
                return "No Errors";
            } else if (Level_Area == DiagnosticLevel.System_Err) {
                // Codes are compared as exact strings, so hex letter case must match, for example
                // "EC" and not "ec". The reset code names only its first byte.
                if (Info_Val.StartsWith("EC"))
                    return "Sytem Error Reset.";
                else if (Info_Val == "1000")
                    return "Net Init Failed, Reset.";
            } else if (Level_Area == DiagnosticLevel.System_Msg) {
                // The returned text ends with a colon and contains no part of the parsed string.
                if (Info_Val == "1000")
                    return "System Message:Firmware Version:";
                else if (Info_Val == "2000")
                    return "System Message:Radio Data:";
            } else if (Level_Area == DiagnosticLevel.Fatal_Err) {
				switch (Info_Val) {
					case "1000": return "Fatal Error:Net Busy";
					case "2000": return "Fatal Error:Radio Problems";
					case "3000": return "Fatal Error:Net Rx: No buffer or not set";
					case "4000": return "Fatal Error:Unknown phys";
					case "5000": return "Fatal Error:Net Tx: Corrupted input";
					case "6000": return "Fatal Error:Net Tx: No net";
					case "7000": return "Fatal Error:Net Tx: Corrupted phys";
					case "8000": return "Fatal Error:Net Closed: Not Open";
					case "9000": return "Fatal Error:Net Closed: TCV Error";
					case "A000": return "Fatal Error:Phys";
					case "B000": return "Fatal Error:TCV Open Phy";
					case "BA00": return "Fatal Error:TCV Closed Desc";
					case "BB00": return "Fatal Error:Bad Bind Request";
					case "C100": return "Fatal Error:UI_OUTLEN";
					case "C400": return "Fatal Error:OutSerial fork failed";
					case "C401": return "Fatal Error:OutSerial fork failed no copy";
					case "C402": return "Fatal Error:Beacon fork failed";
					case "C403": return "Fatal Error:OSS_RET_OUT fork failed";
					case "C404": return "Fatal Error:Master beacon fork failed";
					case "C405": return "Fatal Error:OSS_Traceack_out fork failed";
					case "C406": return "Fatal Error:OSS_Bindreq_out fork failed";
					case "C407": return "Fatal Error:OSS_Alarm_out fork failed";
					case "C408": return "Fatal Error:OSS_BR_out fork failed";
					case "C409": return "Fatal Error:OSS_ST_out fork failed";
                }
            } else if (Level_Area == DiagnosticLevel.Tarp_Err) {
				switch (Info_Val) {
					case "1000": return "Tarp:Xmt off";
					case "2000": return "Tarp:Dup failed";
					case"3000": return "Tarp:Dup2 failed";
                }
            } else if (Level_Area == DiagnosticLevel.UART_Err) {
				switch (Info_Val) {
					case "1000": return "UART:No start of text";
					case "2000": return "UART:UI_TIOUT";
					case "3000": return "UART:Bad Length";
					case "4000": return "UART:No end of text";
					case "5000": return "UART:ctrl.opcode";
					case "6000": return "UART:cmd_ctrl.oprc";
                }
            } else if (Level_Area == DiagnosticLevel.Debug_Msg) {
				switch (Info_Val) {
					case "0200": return "Debug:Got ?";
					case "01FF": return "Debug:net rx failed";
					case "8000": return "Debug:packet size";
					case "03FA": return "Debug:Beacon failed";
					case "0400": return "Debug:Dropped to LH";
					case "0500": return "Debug:Tx Failed";
                }
            } else if (Level_Area == DiagnosticLevel.Memory_Err) {
				switch (Info_Val) {
					case "1000": return "Get mem failed";
                }
            } else if (Level_Area == DiagnosticLevel.Trace_Msg) {
				switch (Info_Val) {
					case "C200": return "app_ser_out:Wait for previous";
					case "C300": return "app_ser_out:Wait for mem";
                }
            }
            return "Invalid Error Code.";
        }

        /// <summary>
        /// Only checks the "FD" marker; true says nothing about the 12 to 14 length
        /// ParseASCIIString needs, so "0000FD" passes here but fails there.
        /// </summary>
        public bool IsDiagnosticMsg(string str) {
            // Strings too short to hold the type return false and leave ret_string as it was.
            if (str.Length <= 5) return false;
            if (str.Substring(4, 2) != "FD") {
                ret_string = "";
                return false;
            }
            return true;
        }
        public void ParseASCIIString(string str) {
            ret_string = str;
            // The level and the code end at character 12.
            if (str.Length < 12) {
                ret_string = "";
                throw new InvalidTypeException(str);
            }
            if (str.Substring(4, 2) != "FD") {
                ret_string = "";
                throw new InvalidTypeException(str);
            }
            // Inputs of 13 or 14 characters are accepted; characters past 11 stay in ret_string
            // but are never read.
            if (str.Length > 14) {
                throw new InvalidTypeException(str);
            }

            ret_string = str;
            Level_Area = Convert_HexToDiagnosticLevel(str.Substring(6, 2));
            // For "0000FD02C405", the level comes from "02" and the code is "C405".
            Info_Val = str.Substring(8, 4);
        }

        public string GetASCIIStr {
            get {
                return ret_string;
            }
        }

        public readonly Op_Codes m_opcode = Op_Codes.CMD_DIALOG;
        public readonly string Length = "04";
    }

    // Helper classes
    public class HexException : Exception {
        private string m_InvalidString;

        public HexException(string str)
            : base("Invalid Hex String.") {
            this.m_InvalidString = str;
        }

        public string InvalidString {
            get { return this.m_InvalidString; }
            set { this.m_InvalidString = value; }
        }
        public override string ToString() {
            return this.Message;
        }
    }

    /// <summary>
    /// ParseASCIIString throws this with the full input; as with HexException, ToString gives only
    /// the message.
    /// </summary>
    public class InvalidTypeException : Exception {
        private string m_InvalidString;

        public InvalidTypeException(string str)
            : base("Invalid Data Type.") {
            this.m_InvalidString = str;
        }

        public string InvalidString {
            get { return this.m_InvalidString; }
            set { this.m_InvalidString = value; }
        }
        public override string ToString() {
            return this.Message;
        }
    }


}
