Imports ProtocolPackets
Imports System.IO.Ports
''' <summary>
''' A node on a serial port. Instructions go out through Comm, and every frame that comes back is
''' raised as the event of its kind: output, sensor data, response or diagnostic.
''' </summary>
Public Class DataLinkNode
    Public Delegate Sub MacroCallback(ByVal MacroDesc As String, ByVal Is_Successful As Boolean)

    Public WithEvents Comm As New VersaMeshFramer
    ''' <summary>
    ''' While LogMessages is on and this log file is open, every frame sent and received is written to it.
    ''' </summary>
    Public Log As Dataloggers.LogFile
    Public LogMessages As Boolean
    Public GlobalStartClick As Long
    Protected m_nodeId As String = ""
    Protected m_ESN As String = ""
    ''' <summary>
    ''' The instruction that the macros of derived nodes build and send.
    ''' </summary>
    Protected MacroInst As New Instruction

    Public Event NewInstruction(ByRef Str As String, ByVal ClockTicks As Long)
    Public Event NewResponse(ByRef R As Response, ByVal ClockTicks As Long)
    Public Event NewOutput(ByRef O As MessageOutput, ByVal ClockTicks As Long)
    Public Event NewSensorMessage(ByRef S As SensorData, ByVal ClockTicks As Long)
    Public Event NewDiagnostic(ByRef D As Diagnostics, ByVal ClockTicks As Long)
    Public Event InvalidMessage(ByVal str As String)

    Public Property NodeId() As String
        Get
            Return m_nodeId
        End Get
        Set(ByVal value As String)
            m_nodeId = value
        End Set
    End Property

    Public Property ESN() As String
        Get
            Return m_ESN
        End Get
        Set(ByVal value As String)
            m_ESN = value
        End Set
    End Property

    ''' <summary>
    ''' "ASCII" sends and receives plain text; anything else ("Binary", "0") hex frames.
    ''' </summary>
    Public WriteOnly Property AsciiorBinaryComm() As String
        Set(ByVal value As String)
            If value = "ASCII" Then
                Comm.AsciiorBinary = DataOptions.ASCII
            Else
                Comm.AsciiorBinary = DataOptions.HexDec
            End If
        End Set
    End Property

    Public Sub OpenComm(ByVal PortId As Short, ByVal BaudRate As Integer, ByVal DataBits As Byte, ByVal Parity As Parity, ByVal StopBits As StopBits)
        Comm.Open(PortId, BaudRate, DataBits, Parity, StopBits)
    End Sub

    Public Function CommIsOpen() As Boolean
        Return Comm.IsOpen()
    End Function

    Public Sub CloseComm()
        Comm.Close()
    End Sub

    Public Sub SendMessage(ByVal str As String)
        Comm.SendMessage(str)
    End Sub

    Private Sub CommDataSent(ByVal str As String, ByVal ClockTick As Long) Handles Comm.DataSent
        WriteLog("Instruction", str)
        RaiseEvent NewInstruction(str, ClockTick)
    End Sub

    Private Sub CommDataAvaliable(ByVal str As String, ByVal ClockTick As Long) Handles Comm.DataAvaliable
        Dim Output As New MessageOutput
        Dim Sensor As New SensorData
        Dim Resp As New Response
        Dim Diag As New Diagnostics
        Dim Kind As String = "Invalid"
        Try
            If Output.IsOutputMsg(str) Then
                Output.ParseASCIIString(str)
                Kind = "Output"
            ElseIf Sensor.IsSensor(str) Then
                Sensor.ParseASCIIString(str)
                Kind = "Sensor"
            ElseIf Resp.IsResponse(str) Then
                Resp.ParseASCIIString(str)
                Kind = "Response"
            Else
                Diag.ParseASCIIString(str)
                Kind = "Diagnostic"
            End If
        Catch
            ' What no packet class parses is raised as an invalid message below.
        End Try
        WriteLog(Kind, str)
        Select Case Kind
            Case "Output"
                RaiseEvent NewOutput(Output, ClockTick)
            Case "Sensor"
                RaiseEvent NewSensorMessage(Sensor, ClockTick)
            Case "Response"
                RaiseEvent NewResponse(Resp, ClockTick)
            Case "Diagnostic"
                RaiseEvent NewDiagnostic(Diag, ClockTick)
            Case Else
                RaiseEvent InvalidMessage(str)
        End Select
    End Sub

    Private Sub WriteLog(ByVal MsgType As String, ByVal str As String)
        If LogMessages AndAlso Log.LogFileAvaliable Then
            Log.WriteData(MsgType, NodeId, str)
        End If
    End Sub
End Class
