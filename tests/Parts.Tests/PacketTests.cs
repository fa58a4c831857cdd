/*
 * Checks the hex text that the VersaMesh packet classes write and read. Frames are 00, a length
 * byte, the fields and then 04. Each parser must refuse a frame of another kind with
 * InvalidTypeException.
 */
using ProtocolPackets;
using Xunit;

public class PacketTests {
    [Fact]
    public void InstructionWritesStartLengthOpcodeRefNodeKeyPayloadEnd() {
        var get = new Instruction { OpCode = Op_Codes.CMD_GET, OpRef = "05", ToNode = "0012", PayloadCmd = Parameters_Attributes.PAR_LH, Payload = "0102" };
        // The text reads as 00 start, 07 length, 01 CMD_GET, 05 ref, 0012 node, 01 PAR_LH key,
        // 0102 payload and 04 end. The length 7 counts 1+1+2+1+2 bytes.
        Assert.Equal("00070105001201010204", get.GetASCIIStr());

        // CMD_IO always writes and counts its key byte, even when the key is NONE.
        var io = new Instruction { OpCode = Op_Codes.CMD_IO, ToNode = "0001" };
        // The length 5 counts the opcode, the ref, two node bytes and the key, and an unset OpRef
        // is written as 00.
        Assert.Equal("00050B000001" + "00" + "04", io.GetASCIIStr());

        // An odd payload gets a leading zero; without a key no key byte is written.
        var odd = new Instruction { OpCode = Op_Codes.CMD_SET, ToNode = "0001", Payload = "abc" };
        // The length 6 counts the opcode, the ref, two node bytes and the payload bytes 0A BC; the
        // lower-case "abc" comes out upper-cased.
        Assert.Equal("0006020000010ABC04", odd.GetASCIIStr());
    }

    [Fact]
    public void ResponseSplitsKeyFromPayloadForGetAndRejectsOtherFrames() {
        var r = new Response();
        // The fields are read in order: opcode 01, ref 05, return code 01, node 0012, then,
        // because the opcode is CMD_GET, the key 01 ahead of the payload ABCD.
        r.ParseASCIIString("0009010501001201ABCD04");
        Assert.Equal(Op_Codes.CMD_GET, r.OpCode);
        Assert.Equal("05", r.OpRef);
        Assert.Equal(return_Codes.RC_OKRET, r.returnCode);
        Assert.Equal("0012", r.FrmNode);
        Assert.Equal(Parameters_Attributes.PAR_LH, r.PayloadCmd);
        Assert.Equal("ABCD", r.Payload);

        // A locale reply carries no key: the whole payload is data.
        r.ParseASCIIString("00090A8100000512345678" + "04");
        Assert.Equal(Parameters_Attributes.NONE, r.PayloadCmd);
        Assert.Equal("12345678", r.Payload);

        // An FD frame is a diagnostic: Diagnostics accepts this same text below, while Response
        // refuses it.
        Assert.Throws<InvalidTypeException>(() => r.ParseASCIIString("0004FD02100004"));
    }

    [Fact]
    public void OutputAndSensorFramesAreTold() {
        var o = new MessageOutput();
        Assert.False(o.IsOutputMsg("0004FD02100004"));
        // After the FF type byte, 0A gives MSG_ST and the bytes before 04 become Status.
        o.ParseASCIIString("0007FF0A0012ABCD04");
        Assert.Equal(OutputType.MSG_ST, o.type);
        Assert.Equal("0012ABCD", o.Status);

        var s = new SensorData();
        // FE marks a sensor frame. The ESN bytes 12 34 56 78 come out reversed, 0A is the status,
        // and 1F gives the RSSI as decimal 31.
        s.ParseASCIIString("0009FE0000123456780A1F04");
        Assert.Equal("78563412", s.ESN);
        Assert.True(s.IsStatus(SensorStatus.SENS_LOWBAT));
        Assert.True(s.IsStatus(SensorStatus.SENS_FAULT));
        Assert.False(s.IsStatus(SensorStatus.SENS_POWERUP));
        Assert.Equal("31", s.RSSI);
        // The same frame is refused when its type byte is FF, and also when it lacks the status
        // and RSSI bytes.
        Assert.Throws<InvalidTypeException>(() => s.ParseASCIIString("0009FF0000123456780A1F04"));
        Assert.Throws<InvalidTypeException>(() => s.ParseASCIIString("0009FE00001234567804"));
    }

    [Fact]
    public void DiagnosticGivesLevelAndMessage() {
        var d = new Diagnostics();
        // The level byte 02 gives Fatal_Err, and the message joins the level with the text for
        // code 1000.
        d.ParseASCIIString("0004FD02100004");
        Assert.Equal("Fatal_Err", d.System);
        Assert.Equal("Fatal Error:Net Busy", d.GetErrorMsg());

        d.ParseASCIIString("0004FD0AFFFF04");
        // An unknown code gives a text instead of an exception.
        Assert.Equal("Invalid Error Code.", d.GetErrorMsg());

        Assert.Throws<InvalidTypeException>(() => d.ParseASCIIString("0004FE02100004"));
        // A frame holding one byte more than a diagnostic is refused.
        Assert.Throws<InvalidTypeException>(() => d.ParseASCIIString("0005FD0210000004"));

        // The system reset code; frames too short for the type or the code are not diagnostics.
        d.ParseASCIIString("0004FD00EC0004");
        Assert.Equal("Sytem Error Reset.", d.GetErrorMsg());
        Assert.True(d.IsDiagnosticMsg("0004FD02100004"));
        Assert.False(d.IsDiagnosticMsg("0004"));
        Assert.Throws<InvalidTypeException>(() => d.ParseASCIIString("0004"));
        Assert.Throws<InvalidTypeException>(() => d.ParseASCIIString("0004FD0204"));
    }
}
