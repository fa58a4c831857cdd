Imports System.IO.Ports
Imports NetworkNodes
Imports ProtocolPackets
Imports Xunit

''' <summary>
''' Tests in the same xUnit collection never run in parallel, and both test classes use "serial", so
''' only one test at a time drives a pty pair and the message loop.
''' </summary>
<Collection("serial")>
Public Class BaseStationTests
    ''' <summary>
    ''' Wraps a hex body the way the station frames it. For example, the four-byte "0A810000"
    ''' becomes "00040A81000004".
    ''' </summary>
    Private Shared Function Frame(ByVal Body As String) As String
        Return SerialDevice.Frame(Body)
    End Function

    ''' <summary>Runs a test on a station whose port is open on a stubs/serial device, and closes it after.</summary>
    Private Shared Sub OnStation(ByVal Port As Integer, ByVal Test As Action(Of SerialDevice, BaseStation, Callbacks))
        ' Each test passes its own port number, so its COM link files in the working folder never
        ' clash with another test's.
        Using Device As New SerialDevice(Port)
            Dim Station As New BaseStation
            Station.OpenComm(Port, 19200, 8, Parity.None, StopBits.One)
            Try
                Test(Device, Station, New Callbacks)
            Finally
                ' CloseComm runs in Finally, before End Using disposes the device, which closes
                ' the device end and deletes the link files.
                Station.CloseComm()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub InitializeNodeTakesIdAndEsnFromTheLocaleReplyAndFailsWithoutOne()
        OnStation(51, Sub(Device, Station, Done)
            Station.InitializeNode(AddressOf Done.Record)
            ' Converse asserts the request frame and then answers it. The reply starts with the
            ' request's "0A810000", and the asserts expect NodeId "0005" and ESN "12345678" from
            ' the bytes that follow.
            Device.Converse(Station.Comm, Frame("0A810000"), Frame("0A8100000512345678"))
            Assert.Equal({"Initialize Node:True"}, Done.WaitFor(1))
            Assert.Equal("0005", Station.NodeId)
            Assert.Equal("12345678", Station.ESN)

            Station.InitializeNode(AddressOf Done.Record)
            ' The request is read but never answered, and Shorten drops the private time-out to 50
            ' ms so the False callback comes quickly. Done keeps the first call, so both entries
            ' are expected.
            Device.ReadFrame()
            Shorten(Station, "InitializeNodeTimeOutTimer")
            Assert.Equal({"Initialize Node:True", "Initialize Node:False"}, Done.WaitFor(2))
        End Sub)
    End Sub

    <Fact>
    Public Sub ConfigureMasterRunsTheEightSteps()
        OnStation(52, Sub(Device, Station, Done)
            ' Each of the eight replies repeats the first two bytes of its request. The arguments
            ' appear in order in requests two to seven, for example "0100" in the second and
            ' "0A0203" in the fourth.
            Station.ConfigureMaster("0100", "0001", "0A0203", "01", "02", "0A", AddressOf Done.Record)
            Device.Converse(Station.Comm,
                Frame("0A900000"), Frame("0A9000000112345678"),
                Frame("0291000104" & "0100"), Frame("0291000001" & "04"),
                Frame("0292000101" & "0001"), Frame("0292000001" & "01"),
                Frame("029300010A" & "0A0203"), Frame("0293000001" & "0A"),
                Frame("0294000117" & "01"), Frame("0294000001" & "17"),
                Frame("0295000118" & "02"), Frame("0295000001" & "18"),
                Frame("0296000109" & "0A"), Frame("0296000001" & "09"),
                Frame("03970000"), Frame("0397000000"))
            Assert.Equal({"Configure Host:True"}, Done.WaitFor(1))
            Assert.Equal("0001", Station.NodeId)

            ' A locale reply too short to hold an ESN fails the configuration.
            Station.ConfigureMaster("0100", "0001", "0A0203", "01", "02", "0A", AddressOf Done.Record)
            ' This reply body is seven bytes, against nine in the reply above. The assert pins the
            ' failure description "Configure Master" next to the earlier "Configure Host".
            Device.Converse(Station.Comm, Frame("0A900000"), Frame("0A90000001" & "1234"))
            Assert.Equal({"Configure Host:True", "Configure Master:False"}, Done.WaitFor(2))
        End Sub)
    End Sub

    <Fact>
    Public Sub FindAllNodesWalksTheNeighbourReports()
        OnStation(53, Sub(Device, Station, Done)
            Station.NodeId = "0001"
            Station.FindAllNodes(AddressOf Done.Record)
            ' Each neighbour report ends with the next node's id, which becomes the address of the
            ' following request: 0002 after the first reply, then 0003.
            Device.Converse(Station.Comm,
                Frame("01010001" & "1B"), Frame("FF0E" & "000100000000" & "0002"),
                Frame("01020002" & "1B"), Frame("FF0E" & "000200000000" & "0003"))
            ' The third request stays unanswered. After its shortened time-out the search ends
            ' True, and NetworkNodes holds the visited ids in walk order.
            Assert.Equal(Frame("01030003" & "1B"), Device.ReadFrame())
            Shorten(Station, "NetworkSearchTimeOutTimer")
            Assert.Equal({"Network Search:True"}, Done.WaitFor(1))
            Assert.Equal(New Object() {"0001", "0002", "0003"}, Station.NetworkNodes.ToArray())
        End Sub)
    End Sub

    <Fact>
    Public Sub BindNodeSendsEsnAndNewIdAndListsTheNode()
        OnStation(54, Sub(Device, Station, Done)
            Station.BindNode("0001", "12345678", "0009", AddressOf Done.Record)
            ' The request is addressed to "0001" and carries the ESN, then the new id "0009". Once
            ' the reply arrives, that new id is listed.
            Device.Converse(Station.Comm, Frame("05B10001" & "12345678000901"), Frame("05B1000001"))
            Assert.Equal({"Binding:True"}, Done.WaitFor(1))
            Assert.Contains("0009", Station.NetworkNodes.ToArray())
        End Sub)
    End Sub

    <Fact>
    Public Sub ConfigureAndReadPinsAndEdgeDetect()
        OnStation(55, Sub(Device, Station, Done)
            Dim Reads As New List(Of String)
            Dim OnRead As BaseStation.IOReadCallback = Sub(NodeID, Pin, AnaOrDig, Pass, Value) Reads.Add(NodeID & " " & AnaOrDig & " " & Pass & " " & Value)
            Station.ConfigureIO("0002", 3, "dig", "high", "out", AddressOf Done.Record)
            ' The pin leads the payload ("03…" for pin 3, "04…" for pin 4). "high" and "low" on
            ' pin 3 differ only in the middle byte, 01 against 00.
            Device.Converse(Station.Comm, Frame("0B900002" & "01" & "030100"), Frame("0B90000002" & "01"))
            Station.ConfigureIO("0002", 4, "ana", "", "in", AddressOf Done.Record)
            Device.Converse(Station.Comm, Frame("0B900002" & "01" & "040400"), Frame("0B90000002" & "01"))

            ' A reply to another request is neither the read's nor the write's.
            Station.ReadIO("0002", "03", "ana", OnRead)
            Assert.Equal(Frame("0B870002" & "02" & "02030000"), Device.ReadFrame())
            ' Answer waits until the framer has handed this frame on, so the read callback has had
            ' its chance to misfire before the real reply arrives.
            Device.Answer(Station.Comm, Frame("0B90000002" & "01" & "030100"))
            ' The assert below expects value "1234" from the reply bytes 34 12.
            Device.Answer(Station.Comm, Frame("0B87000002" & "02" & "203412"))
            Station.ReadIO("0002", "03", "dig", OnRead)
            Device.Converse(Station.Comm, Frame("0B870002" & "00" & "00030000"), Frame("0B87000002" & "00" & "030100"))
            Assert.Equal({"0002 ana True 1234", "0002 dig True 01"}, Reads)

            Station.StartEdgeDetect(BaseStation.RisingFalling.RisingEdge, "0002", AddressOf Done.Record)
            Device.Converse(Station.Comm, Frame("0BA50002" & "05" & "010000"), Frame("0BA5000002" & "05"))
            Dim Stopped As New Callbacks
            ' Stopped is a separate recorder, so the stop result is checked apart from the start
            ' result, which goes into Done.
            Station.StopEdgeDetect("0002", AddressOf Stopped.Record)
            Device.Converse(Station.Comm, Frame("0BA50002" & "06" & "000001"), Frame("0BA5000002" & "06"))
            Assert.Equal({"Edge Detect:True"}, Stopped.WaitFor(1))

            Station.ConfigureIO("0002", 3, "dig", "low", "out", AddressOf Done.Record)
            ' This ConfigureIO is answered with a read reply that does not complete it, so only
            ' the shortened GeneralIOTimeOutTimer ends it with False.
            Device.Converse(Station.Comm, Frame("0B900002" & "01" & "030000"), Frame("0B87000002" & "02" & "203412"))
            Shorten(Station, "GeneralIOTimeOutTimer")
            Assert.Equal({"General IO:True", "General IO:True", "Edge Detect:True", "General IO:False"}, Done.WaitFor(4))
        End Sub)
    End Sub

    <Fact>
    Public Sub SleepChainsForMasterAndFieldNode()
        OnStation(56, Sub(Device, Station, Done)
            Station.NodeId = "0001"
            Dim Sync As String = "3C"
            Station.ConfigureBaseStationSleepCycle("1F", Sync, AddressOf Done.Record)
            Device.Converse(Station.Comm,
                Frame("02A100011E" & "0000"), Frame("02A1000001" & "1E"),
                Frame("0280000120" & "3C00"), Frame("0280000001" & "20"))
            ' A reply to another request does not end the chain.
            Assert.Equal(Frame("0280000121" & "1F000000"), Device.ReadFrame())
            Device.Answer(Station.Comm, Frame("0A8100000512345678"))
            ' Answer has already let the handlers run, so an empty Calls list shows the unrelated
            ' reply did not end the chain.
            Assert.Empty(Done.Calls)
            Device.Answer(Station.Comm, Frame("0280000001" & "21"))
            Station.ConfigureFieldNodeSleepCycle("0002", "0A", BaseStation.DutyCycleSleepLevels.DeepSleep, AddressOf Done.Record)
            ' A second request while one runs is refused to its own caller; the first goes on.
            Dim Busy As New Callbacks
            ' Busy.Calls is read without waiting, so the refusal is reported inside the call
            ' itself.
            Station.ConfigureFieldNodeSleepCycle("0003", "0A", BaseStation.DutyCycleSleepLevels.DeepSleep, AddressOf Busy.Record)
            Assert.Equal({"Duty Cycling:False"}, Busy.Calls)
            Device.Converse(Station.Comm,
                Frame("019300021E"), Frame("0193000002" & "1E" & "0207"),
                Frame("029400021E" & "0007"), Frame("0294000002" & "1E"),
                Frame("029500021F" & "0A000000"), Frame("0295000002" & "1F"),
                Frame("029600021E" & "0100"), Frame("0296000002" & "1E"))
            ' One True comes from the base station chain and one from the field node chain, both
            ' described as "Duty Cycling".
            Assert.Equal({"Duty Cycling:True", "Duty Cycling:True"}, Done.WaitFor(2))

            Station.StartSleepCycle()
            ' Start and stop each send one frame to the station's own id "0001". The frames differ
            ' only in "0200" against "0000", and no reply is sent.
            Assert.Equal(Frame("029600011E" & "0200"), Device.ReadFrame())
            Station.StopSleepCycle()
            Assert.Equal(Frame("029600011E" & "0000"), Device.ReadFrame())
        End Sub)
    End Sub

    <Fact>
    Public Sub SendToAllVisitsEveryListedNodeOnce()
        OnStation(57, Sub(Device, Station, Done)
            Station.NetworkNodes.Add("0002")
            Station.NetworkNodes.Add("0003")
            Dim Inst As New Instruction With {.OpCode = Op_Codes.CMD_GET, .OpRef = "10", .PayloadCmd = Parameters_Attributes.PAR_RFPWR}
            Station.StartPolling(BaseStation.PollingTypes.SendtoAll, Inst, "", 100, AddressOf Done.Record)
            ' The same instruction goes to each listed node in list order, and Polling reports
            ' True without any reply.
            Assert.Equal(Frame("01100002" & "14"), Device.ReadFrame())
            Assert.Equal(Frame("01100003" & "14"), Device.ReadFrame())
            Assert.Equal({"Polling:True"}, Done.WaitFor(1))
        End Sub)
    End Sub

    <Fact>
    Public Sub PollingWithoutANodeListCallsBackFalseAndThrows()
        ' No port is opened and no node is added. Calls is read without waiting, so the False
        ' callback is recorded before the exception escapes.
        Dim Station As New BaseStation
        Dim Done As New Callbacks
        Assert.ThrowsAny(Of Exception)(Sub() Station.StartPolling(BaseStation.PollingTypes.PollAllUnits, New Instruction, "", 100, AddressOf Done.Record))
        Assert.Equal({"Polling:False"}, Done.Calls)
    End Sub

    <Fact>
    Public Sub SetAsBridgeRunsBridgeEnableSave()
        OnStation(58, Sub(Device, Station, Done)
            Station.SetAsBridge("0002", AddressOf Done.Record)
            ' Three steps go to node "0002". Each reply ends with the byte (27, 28, 29) that
            ' follows its request's address.
            Device.Converse(Station.Comm,
                Frame("0280000227" & "00"), Frame("0280000002" & "27"),
                Frame("0280000228" & "01"), Frame("0280000002" & "28"),
                Frame("0280000229" & "01"), Frame("0280000002" & "29"))
            Assert.Equal({"Configure Bridge:True"}, Done.WaitFor(1))

            ' A reply to another request leaves the step's time-out running.
            Station.SetAsBridge("0002", AddressOf Done.Record)
            Device.ReadFrame()
            ' The unrelated reply arrives while the first step waits, so the step's time-out keeps
            ' running until Shorten cuts it to 50 ms.
            Device.Answer(Station.Comm, Frame("0A8100000512345678"))
            Shorten(Station, "ConfigureTimeOutTimer")
            Assert.Equal({"Configure Bridge:True", "Configure Bridge:False"}, Done.WaitFor(2))
        End Sub)
    End Sub
End Class
