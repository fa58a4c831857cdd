/*
 * Defines the byte-backed codes the protocol packets use: command opcodes, output message types,
 * return codes, parameter and attribute identifiers, sensor subcommands and status bits, I/O
 * subcommands, diagnostic levels and data display options. Because every enum is backed by byte,
 * each value fits in one byte of a packet, and casting between a member and its byte is direct.
 * Diagnostics stores CMD_DIALOG as its opcode and holds its parsed level as a DiagnosticLevel.
 */
namespace ProtocolPackets {
    // Generic Commands
    public enum Op_Codes : byte {
        /// <summary>
        /// Zero is the default of any enum, so an Op_Codes field that is never assigned reads as
        /// CMD_NONE.
        /// </summary>
        CMD_NONE = 0x00,
        CMD_GET = 0x01,
        CMD_SET = 0x02,
        CMD_MASTER = 0x03,
        CMD_TRACE = 0x04,
        CMD_BIND = 0x05,
        CMD_SACK = 0x06,
        CMD_SNACK = 0x07,
        CMD_SENS = 0x08,
        CMD_RESET = 0x09,
        CMD_LOCALE = 0x0A,
        CMD_IO = 0x0B,
        CMD_IOACK = 0x0C,
		/// <summary>
		/// The command range ends here at 0x0E. The next group starts at 0x10, so 0x0F has no name,
		/// and casting it gives a value whose ToString is "15".
		/// </summary>
		CMD_DAT = 0x0D,
		CMD_DATACK = 0x0E,
        /// <summary>
        /// The instructions from here to Security take the contiguous block 0x10 to 0x1A, with
        /// eleven values.
        /// </summary>
        Boot_Instruction = 0x10,
        Download_Instruction = 0x11,
        Sleep_Instruction = 0x12,
        Read_Current_Status_Instruction = 0x13,
        Calibration = 0x14,
        Manufacturing = 0x15,
        Maintenance = 0x16,
        TimeSync = 0x17,
        DataLogger = 0x18,
        OTAP = 0x19,
        Security = 0x1A,

        /// <summary>
        /// The high opcodes sit apart from the command range 0x00-0x0E.
        /// </summary>
        CMD_DIALOG = 0xFD,
        /// <summary>
        /// CMD_OUTPUT uses 0xFF, the largest byte, so no opcode can be placed above it.
        /// </summary>
        CMD_SENSOR = 0xFE,
        CMD_OUTPUT = 0xFF
    }

	// Generic Output Types
	public enum OutputType : byte {
		// 0x00 Reserved
        MSG_TRACEACK = 0x03,
        MSG_BINDREQ = 0x06,
        MSG_BR = 0x08,
        MSG_ALRM = 0x09,
        MSG_ST = 0x0A,
        MSG_NHACK = 0x0E,
        MSG_TRACEFACK = 0x10,
        MSG_TRACEBACK = 0x12,
        MSG_IO = 0x13,
        MSG_DATA = 0x15,
        MSG_DATAACK = 0x16,
        /// <summary>
        /// 0xFF marks the absence of an output type.
        /// </summary>
        MSG_NONE = 0xFF
    }

    /// <summary>
    /// RC_OK is 0x00 and so is the default for an unassigned return code. RC_NONE takes 0xFF, the
    /// same top value that MSG_NONE uses.
    /// </summary>
    public enum return_Codes : byte {
        RC_OK = 0x00,
        RC_OKRET = 0x01,
        RC_ERES = 0x02,
        RC_ENET = 0x03,
        RC_EMAS = 0x04,
        RC_ECMD = 0x05,
        RC_EPAR = 0x06,
        RC_EVAL = 0x07,
        RC_ELEN = 0x08,
        RC_EADDR = 0x09,
        ACK = 0x0A,
        Error_Deferred = 0x0B,
        RC_NONE = 0xFF
    }
    /// <summary>
    /// The identifiers run without gaps from 0x00 to 0x66, each one higher than the one before it.
    /// C# accepts two members with the same value without complaint, and the two names would then
    /// compare equal.
    /// </summary>
    public enum Parameters_Attributes : byte {
        NONE = 0x00,
		PAR_LH= 0x01,
		ATTR_ESN = 0x02,
		ATTR_MID = 0x03,
		PAR_NID = 0x04,
		PAR_TARP_L = 0x05,
		PAR_TARP_S = 0x06,
		PAR_TARP_R = 0x07,
		PAR_TARP_F = 0x08,
		PAR_BEAC = 0x09,
		PAR_CON = 0x0A,
		PAR_RF = 0x0B,
		PAR_ALRM_DONT = 0x0C,
		PAR_STAT_REP = 0x0D,
		PAR_RETRY = 0x0E,
		PAR_AUTOACK = 0x0F,
		ATTR_UPTIME = 0x10,
		ATTR_BRIDGE = 0x11,
		ATTR_RSSI = 0x12,
		ATTR_MSG_COUNT_T = 0x13,
		PAR_RFPWR = 0x14,
		ATTR_MEM1 = 0x15,
		ATTR_MEM2 = 0x16,
		PAR_ENCR_M = 0x17,
		PAR_ENCR_K = 0x18,
		PAR_ENCR_D = 0x19,
		ATTR_SYSVER = 0x1A,
		ATTR_NHOOD = 0x1B,
		PAR_BINDER = 0x1C,
		PAR_UART = 0x1D,
		PAR_CYC_CTRL = 0x1E,
		PAR_CYC_SLEEP = 0x1F,
		PAR_CYC_M_SYNC = 0x20,
		PAR_CYC_M_REST = 0x21,
		ATTR_CYC_LEFT = 0x22,
		PAR_CMD_MODE = 0x23,
		PAR_UART_IN = 0x24,
		PAR_RSSI_THOLD = 0x25,
		PAR_TARP_D = 0x26,
		BRIDGE_ROUTER = 0x27,
		ENABLED = 0x28,
		SAVE_TO_FLASH = 0x29,
		DestinationAddress = 0x2A,
		LinkRate = 0x2B,
		APM = 0x2C,
		FEC = 0x2D,
		BandType = 0x2E,
		StayAwakeBand = 0x2F,
		MaxCTS = 0x30,
		AdaptiveSwitchTo9600 = 0x31,
		ConfigByte = 0x32,
		ScanConfig = 0x33,
		SensorReportInterval = 0x34,
		EnableCommissioning = 0x35,
		BufferTime = 0x36,
		ActiveScanDuration = 0x37,
		StayAwakeMode = 0x38,
		WakeInterval = 0x39,
		ScanGap = 0x3A,
		SecurityEnabled = 0x3B,
		DestinationESN = 0x3C,
		ActiveScan = 0x3D,
		KeyExchangeTimeout = 0x3E,
		DiversityEnabled = 0x3F,
		Frequency = 0x40,
		NumSweeps = 0x41,
		Antenna = 0x42,
		ModuleHardware = 0x43,
		ModuleSoftware = 0x44,
		HostHardware = 0x45,
		HostSoftware = 0x46,
		InputConfiguration = 0x47,
		OutputConfiguration = 0x48,
		DataLoggerConfiguration = 0x49,
		CommunicationConfiguration = 0x4A,
		HostRadioConfiguration = 0x4B,
		RemoteRadioConfiguration = 0x4C,
		UnitsConfiguration = 0x4D,
		InputValueConfiguration = 0x4E,
		AlarmConfiguration = 0x4F,
		OutputValueConfiguration = 0x50,
		UserConfiguration = 0x51,
		Snapshot = 0x52,
		TypeIdConfig = 0x53,
		NodeInfo = 0x54,
		NumberOfEventSamples = 0x55,
		AlarmController = 0x56,
		EventConfiguration = 0x57,
		PrivilegeLevelConfiguration = 0x58,
		NumberOfEvents = 0x59,
		Events = 0x5A,
		MsgPriorityLevelConfig = 0x5B,
		MsgDefaultTime = 0x5C,
		FixedPointDateTime = 0x5D,
		EnableRadioTimeSync = 0x5E,
		MsgExpirationTime = 0x5F,
		Transport = 0x60,
		ChannelNumber = 0x61,
		NetworkTimeout = 0x62,
		EepromIntervalConfig = 0x63,
		DownsampleConfig = 0x64,
		BatteryConfig = 0x65,
		/// <summary>
		/// The trailing comma is legal C#. A new member written without a value would take 0x67,
		/// one past SensorConfig.
		/// </summary>
		SensorConfig = 0x66,
    }

    // GENERIC OPERATION SUBCOMMANDS
    public enum Sens_SubCommands : byte {
        /// <summary>
        /// The subcommands are the contiguous values 0x00 to 0x06.
        /// </summary>
        SENS_FIND = 0x00,
        SENS_READ = 0x01,
        SENS_READANY = 0x02,
        SENS_READNEXTNEG = 0x03,
        SENS_READNEXTPOS = 0x04,
        SENS_WRITE = 0x05,
        SENS_ERASE = 0x06
    }

    /// <summary>
    /// The enum has no Flags attribute, so ToString on a combined byte such as 0x0A gives "10" and
    /// not the member names. Combined bits are tested with bitwise AND.
    /// </summary>
    public enum SensorStatus : byte {
        /// <summary>
        /// Every status except SENS_OK is a single bit, so one status byte can carry several at
        /// once, for example 0x0A = SENS_LOWBAT | SENS_FAULT.
        /// </summary>
        SENS_OK = 0x00,
        SENS_POWERUP = 0x01,
        SENS_LOWBAT = 0x02,
        SENS_TESTM = 0x04,
        SENS_FAULT = 0x08,
        SENS_ERROR = 0x10,
        SENS_TESTS = 0x20,
        SENS_64 = 0x40,
        SENS_128 = 0x80
    }

    /// <summary>
    /// Values run 0x00 to 0x0D, then jump to 0x13 and 0x23, and then fill 0x30 to 0x4F.
    /// </summary>
    public enum IO_SubCommands : byte {
		IO_READ = 0x00,
		IO_WRITE = 0x01,
		IO_ADC = 0x02,
		IO_CNT_START_FALLING = 0x03,
		IO_CMP_START = 0x04,
		IO_NOT_START = 0x05,
		IO_STOP = 0x06,
		IO_CNT_GET = 0x07,
		IO_CMP_GET = 0x08,
		IO_STATE = 0x09,
		IO_CREG_GET = 0x0A,
		IO_CREG_SET = 0x0B,
		IO_FLAGS_GET = 0x0C,
		IO_FLAGS_SET = 0x0D,
		/// <summary>
		/// Shares the low nibble 3 with IO_CNT_START_FALLING: 0x13 = 0x10 | 0x03, and
		/// IO_CNT_START_NO_VAL is 0x23 = 0x20 | 0x03.
		/// </summary>
		IO_CNT_START_RISING = 0x13,
		IO_CNT_START_NO_VAL = 0x23,
		/// <summary>
		/// From here to Input_Status the values take every byte from 0x30 to 0x4F, which is 32
		/// members.
		/// </summary>
		Write_OutputDiscrete_High = 0x30,
		Write_OutputDiscrete_Low = 0x31,
		Write_OutputDiscrete_Toggle = 0x32,
		Write_Single_OutputDiscrete = 0x33,
		Write_Serial_Output = 0x34,
		ADC_Channel_Sample = 0x35,
		Read_All = 0x36,
		Read_InputDiscrete_State = 0x37,
		Read_Current_Encoder_Count = 0x38,
		Read_Total_Encoder_Count = 0x39,
		Read_Encoder_Count_Since_LastCommand = 0x3A,
		Read_Serial_Number = 0x3B,
		Read_Board_Temp = 0x3C,
		Read_External_Temp = 0x3D,
		Read_Power_Supply_Volt = 0x3E,
		Read_OutputDiscrete_State = 0x3F,
		Input_Max_Value = 0x40,
		Input_Min_Value = 0x41,
		Digital_Filter = 0x42,
		Input_Sample_Interval = 0x43,
		Input_Computation_Samples = 0x44,
		Input_Counter_Value = 0x45,
		Digital_Output_Control = 0x46,
		Analog_Output_Control = 0x47,
		Alarm_Mode = 0x48,
		Compute_Enable = 0x49,
		Input_Parameters = 0x4A,
		Pulse_Mode = 0x4B,
		BackLight_On = 0x4C,
		Sensor_Info = 0x4D,
		Request_Data = 0x4E,
		Input_Status = 0x4F
    }

    /// <summary>
    /// These are the values parsed from a report's two level characters. No level is defined for
    /// 0x03-0x07, 0x0B-0x0D, or anything above 0x0F.
    /// </summary>
    public enum DiagnosticLevel : byte {
        /// <summary>
        /// System_Err is 0x00, so a Diagnostics object whose level has not been parsed holds
        /// System_Err.
        /// </summary>
        System_Err = 0x00,
        System_Msg = 0x01,
        Fatal_Err = 0x02,
        Tarp_Err = 0x08,
        UART_Err = 0x09,
        Debug_Msg = 0x0A,
        Memory_Err = 0x0E,
        Trace_Msg = 0x0F
    }
    /// <summary>
    /// HexDec is 0x00 and so is the default DataOptions value.
    /// </summary>
    public enum DataOptions : byte {
        HexDec = 0x00,
        ASCII = 0x01
    }
}
