Imports System.Linq
Imports NetworkNodes
Imports ProtocolPackets
Imports Xunit

<Collection("serial")>
Public Class MasterNodeWindowTests
    ''' <summary>Opens the master-node window from the menu, opens its port and answers the locale request.</summary>
    Private Shared Function OpenMaster(ByVal Main As DM2200MainApplication, ByVal Device As SerialDevice, ByVal Port As Integer, Optional ByVal Scan As Boolean = False) As DM2200MasterFrm
        Main.MenuHost.PerformClick()
        Dim Master As DM2200MasterFrm = Main.MdiChildren.OfType(Of DM2200MasterFrm).Single()
        ' The startup-scan box is set before the port opens, because opening the port decides
        ' whether a scan follows.
        Master.Chk_StartupScan.Checked = Scan
        Master.Txt_PortNumber.Text = CStr(Port)
        Master.Cmd_Port.PerformClick()
        ' Until the locale reply arrives, the label shows "Initializing node".
        Assert.Equal("Initializing node", Master.Lbl_Scanning.Text)
        Assert.True(Master.Lbl_Scanning.Visible)
        ' Answers the locale request here, so every caller starts with node 0005 and ESN 78563412
        ' already set.
        Device.Converse(Master.BaseStation.Comm, Frame("0A810000"), Frame("0A8100000512345678"))
        Return Master
    End Function

    <Fact>
    Public Sub PortOpenInitializesTheNodeAndScansTheNetwork()
        Using Device As New SerialDevice(71), Main As DM2200MainApplication = OpenMain()
            Dim Master As DM2200MasterFrm = OpenMaster(Main, Device, 71, True)
            Assert.Equal("0005", Master.Txt_CurrentNodeId.Text)
            Assert.Equal("78563412", Master.Txt_CurrentESN.Text)
            ' With scanning on, the locale reply switches the label from initializing to scanning.
            Assert.Equal("Scanning Network", Master.Lbl_Scanning.Text)
            ' The scan first asks node 0005. The reply names 0006, and the station's next request
            ' goes to 0006 with the same parameter, so the scan follows the node ids each answer
            ' reports.
            Device.Converse(Master.BaseStation.Comm, Frame("01010005" & "1B"), Frame("FF0E" & "000500000000" & "0006"))
            Assert.Equal(Frame("01020006" & "1B"), Device.ReadFrame())
            ' The station's search time-out timer is passed to Shorten by its private field name;
            ' the Pump below waits until the scan has filled the combo.
            Shorten(Master.BaseStation, "NetworkSearchTimeOutTimer")
            Pump(Function() Master.Combo_InstNodeId.Items.Count = 3)
            ' "All ", with its trailing space, stays first, followed by the nodes found in the
            ' order they were found.
            Assert.Equal(New Object() {"All ", "0005", "0006"}, Master.Combo_InstNodeId.Items.Cast(Of Object).ToArray())
            Assert.False(Master.Lbl_Scanning.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ResponsesSetTheNodeAndMasterTitleAndDiagnosticsAndGlobalMaster()
        Using Device As New SerialDevice(72), Main As DM2200MainApplication = OpenMain()
            Dim Master As DM2200MasterFrm = OpenMaster(Main, Device, 72)
            ' Without a scan, the locale reply alone sets the title and hides the label.
            Assert.Equal("Node Id: 0005", Master.Text)
            Assert.False(Master.Lbl_Scanning.Visible)

            ' A response carrying a node id changes the current node box and the title, and its
            ' parameter shows as PAR_LH.
            Device.Answer(Master.BaseStation.Comm, Frame("01070000" & "05" & "01" & "0007"))
            Assert.Equal("0007", Master.Txt_CurrentNodeId.Text)
            Assert.Equal("Node Id: 0007", Master.Text)
            Assert.Equal("PAR_LH", Master.Txt_RespParaAttr.Text)
            ' A response of another kind turns the title into "Master Node Id", keeping the same
            ' id 0007.
            Device.Answer(Master.BaseStation.Comm, Frame("01080000" & "07" & "03" & "0007"))
            Assert.Equal("Master Node Id: 0007", Master.Text)

            Device.Answer(Master.BaseStation.Comm, Frame("FD021000"))
            Assert.Equal("Fatal_Err", Master.Txt_DiagSystem.Text)
            Assert.Equal("Fatal Error:Net Busy", Master.Txt_DiagValue.Text)

            ' Press brings the button's tab to the front before clicking it; this button sends a
            ' fixed frame with no payload.
            Press(Master.Cmd_Master)
            Assert.Equal(Frame("03800000"), Device.ReadFrame())
        End Using
    End Sub

    <Fact>
    Public Sub ManualSendCountsTheOpRefUpSendsToAllAndPolls()
        Using Device As New SerialDevice(73), Main As DM2200MainApplication = OpenMain()
            Dim Master As DM2200MasterFrm = OpenMaster(Main, Device, 73)
            Master.Combo_InstOpCode.SelectedItem = Op_Codes.CMD_GET
            ' The master window picks InputConfiguration for CMD_GET, unlike the field window,
            ' which picks PAR_LH.
            Assert.Equal(Parameters_Attributes.InputConfiguration, Master.Combo_InstParaAttr.SelectedItem)
            Master.Combo_InstNodeId.Text = "0002"
            ' Without the MSB box the reference counts from 0 and wraps from 7F to 0.
            Master.Chk_InstOpRefSetMSB.Checked = False
            ' Clearing the MSB box resets the op-ref to 0.
            Assert.Equal("0", Master.Txt_InstOpRef.Text)
            Master.Txt_InstOpRef.Text = "7F"
            Master.Txt_InstPayload.Text = "01"
            ' Frame layout: opcode 01, op-ref 7F, address 0002, parameter 47 and payload 01.
            Assert.Equal(Frame("017F0002" & "47" & "01"), Master.Txt_InstCmdString.Text)
            Press(Master.Cmd_Send)
            Assert.Equal(Frame("017F0002" & "47" & "01"), Device.ReadFrame())
            ' After the send, the op-ref 7F wraps to 0 instead of going to 80.
            Assert.Equal("0", Master.Txt_InstOpRef.Text)

            ' With the MSB box the reference counts from 80 and wraps from FF to 80.
            Master.Chk_InstOpRefSetMSB.Checked = True
            Master.Txt_InstOpRef.Text = "FF"
            Press(Master.Cmd_Send)
            Assert.Equal(Frame("01FF0002" & "47" & "01"), Device.ReadFrame())
            ' With MSB set, FF wraps to 80, and the next send moves it on to 81.
            Assert.Equal("80", Master.Txt_InstOpRef.Text)
            Press(Master.Cmd_Send)
            Assert.Equal(Frame("01800002" & "47" & "01"), Device.ReadFrame())
            Assert.Equal("81", Master.Txt_InstOpRef.Text)

            ' "All " visits every listed node once.
            Master.BaseStation.NetworkNodes.Add("0002")
            Master.BaseStation.NetworkNodes.Add("0003")
            Master.Combo_InstNodeId.Text = "All "
            Press(Master.Cmd_Send)
            ' Every frame of the "All " round carries op-ref 81; the reference does not advance
            ' between nodes.
            Assert.Equal(Frame("01810002" & "47" & "01"), Device.ReadFrame())
            ' The next node is sent to only after the polling time-out, so that timer is shortened
            ' before the second frame is read.
            Shorten(Master.BaseStation, "PollingTimeOutTimer")
            Assert.Equal(Frame("01810003" & "47" & "01"), Device.ReadFrame())
            ' The label stays visible while the round runs and hides once every node has been
            ' visited.
            Pump(Function() Not Master.Lbl_Scanning.Visible)
            Assert.False(Master.Lbl_Scanning.Visible)

            ' Poll sends to the node every interval until Stop.
            Master.Combo_InstNodeId.Text = "0002"
            Master.Txt_PollingInterval.Text = "100"
            Press(Master.Cmd_poll)
            Assert.Equal("Stop", Master.Cmd_poll.Text)
            Assert.Equal(Frame("01810002" & "47" & "01"), Device.ReadFrame())
            ' Two identical frames read in a row show that polling repeats the same request, again
            ' without advancing the op-ref.
            Assert.Equal(Frame("01810002" & "47" & "01"), Device.ReadFrame())
            Press(Master.Cmd_poll)
            Assert.Equal("Poll", Master.Cmd_poll.Text)
            ' Stop sets the caption back to "Poll", and the label hides once polling has ended.
            Pump(Function() Not Master.Lbl_Scanning.Visible)
            Assert.False(Master.Lbl_Scanning.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub NetworkOutputIsAckedListedAndDecodedAndBindingBindsTheSelectedNode()
        Using Device As New SerialDevice(74), Main As DM2200MainApplication = OpenMain()
            Dim Master As DM2200MasterFrm = OpenMaster(Main, Device, 74)
            Dim Comm As VersaMeshFramer = Master.BaseStation.Comm
            ' With Acks checked, the station answers each network output frame with an
            ' acknowledgement.
            Master.Chk_Acks.Checked = True
            Device.Answer(Comm, Frame("FF0A" & "0012ABCD"))
            ' The status report from 0012 is acknowledged with a frame addressed to 0012 and an
            ' all-zero payload.
            Assert.Equal(Frame("06800012" & "00000000"), Device.ReadFrame())
            Assert.Contains("New Status report from (0012)", Master.Txt_Notify.Text)
            Assert.Equal("MSG_ST", Master.Txt_OutputType.Text)

            Device.Answer(Comm, Frame("FF09" & "0012000012345678"))
            ' The alarm notice shows the ESN bytes reversed (12345678 as 78563412), then the node
            ' id 0012.
            Assert.StartsWith("Sensor Alarm:78563412-0012", Master.Txt_Notify.Text)
            Device.Answer(Comm, Frame("FF13" & "000102414243FF"))
            ' The data bytes 41 42 43 show as the ASCII text "ABC".
            Assert.Equal("ABC", Master.Txt_DataText.Text)

            Device.Answer(Comm, Frame("FF06" & "12345678" & "0000" & "0001"))
            Device.Answer(Comm, Frame("FF06" & "87654321" & "0000" & "0002"))
            ' The repeated announcement of 87654321 adds no second entry, so the list holds two
            ' ESNs.
            Device.Answer(Comm, Frame("FF06" & "87654321" & "0000" & "0002"))
            Assert.Equal(New Object() {"12345678", "87654321"}, Master.Lst_UnboundNodes.Items.Cast(Of Object).Select(Function(N) N.ToString()).ToArray())
            ' The bind boxes take the first unbound node's ESN and its neighbour 0001.
            Assert.Equal("12345678", Master.Txt_BindESN.Text)
            Assert.Equal("0001", Master.Txt_BindNeighbor.Text)

            Master.Lst_UnboundNodes.SelectedIndex = 1
            ' The Select menu copies the selected list entry into the bind boxes.
            Master.Mnu_Select.PerformClick()
            Assert.Equal("87654321", Master.Txt_BindESN.Text)
            Master.Txt_BindNodeId.Text = "0009"
            Press(Master.Cmd_BindSend)
            ' The bind request carries the ESN 87654321 and the new id 0009. After the reply, 0009
            ' joins the network list and the bound ESN leaves the unbound list.
            Device.Converse(Comm, Frame("05B10002" & "87654321" & "0009" & "01"), Frame("05B1000002"))
            Assert.Contains("0009", Master.BaseStation.NetworkNodes.ToArray())
            Assert.Equal(1, Master.Lst_UnboundNodes.Items.Count)

            Master.Lst_UnboundNodes.SelectedIndex = 0
            ' Remove deletes the selected entry, leaving the list empty.
            Master.Mnu_Remove.PerformClick()
            Assert.Equal(0, Master.Lst_UnboundNodes.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SetupMasterSendsTheBoxesValuesInTheHostChain()
        Using Device As New SerialDevice(75), Main As DM2200MainApplication = OpenMain()
            Dim Master As DM2200MasterFrm = OpenMaster(Main, Device, 75)
            Master.Txt_HostNID.Text = "0100"
            Master.Txt_HostNodeId.Text = "0001"
            Master.Txt_HostBecanFreq.Text = "0A"
            Master.Txt_HostWarn.Text = "02"
            Master.Txt_HostBad.Text = "03"
            Master.Txt_Encryp_Mode.Text = "1"
            Master.Txt_Encryp_Key.Text = "2"
            Press(Master.Cmd_ConfigureHost)
            ' Each request goes out only after the previous reply, so Converse sends them in
            ' pairs. The boxes appear in order: NID 0100, node id 0001, then beacon 0A with warn
            ' 02 and bad 03 together, and encryption mode 1 as byte 01.
            Device.Converse(Master.BaseStation.Comm,
                Frame("0A900000"), Frame("0A9000000512345678"),
                Frame("0291000504" & "0100"), Frame("0291000005" & "04"),
                Frame("0292000501" & "0001"), Frame("0292000005" & "01"),
                Frame("029300050A" & "0A0203"), Frame("0293000005" & "0A"),
                Frame("0294000517" & "01"), Frame("0294000005" & "17"))
            ' The rest of the chain is the station's own (its tests); stop it here.
            Assert.Equal(Frame("0295000518" & "02"), Device.ReadFrame())
            Master.BaseStation.ResetAllMembers()
        End Using
    End Sub

    <Fact>
    Public Sub GeneralIOEdgeDetectAndPulseCounting()
        Using Device As New SerialDevice(76), Main As DM2200MainApplication = OpenMain()
            Dim Master As DM2200MasterFrm = OpenMaster(Main, Device, 76)
            Dim Comm As VersaMeshFramer = Master.BaseStation.Comm
            Master.Txt_GenIONodeId.Text = "0002"
            Master.Txt_IOPIN.Text = "3"
            Press(Master.CMD_IOConfig)
            ' The pin typed as 3 appears as byte 03 in the configuration payload.
            Device.Converse(Comm, Frame("0B900002" & "01" & "030100"), Frame("0B90000002" & "01"))
            Press(Master.Cmd_IORead)
            Device.Converse(Comm, Frame("0B870002" & "02" & "230000"), Frame("0B87000002" & "02" & "203412"))
            ' The reply's last two bytes, 34 12, are shown swapped as 1234.
            Assert.Equal("1234", Master.Txt_IOReadValue.Text)
            Press(Master.Cmd_DataMode)
            Assert.Equal(Frame("02800002" & "23" & "00"), Device.ReadFrame())
            Press(Master.Cmd_DataMode)
            ' The data-mode button toggles: its first press sends 00 and its second sends 01, with
            ' the same parameter 23.
            Assert.Equal(Frame("02800002" & "23" & "01"), Device.ReadFrame())

            Master.Txt_EdgeNodeID.Text = "0002"
            Press(Master.Cmd_IntAlarm)
            Device.Converse(Comm, Frame("0BA50002" & "05" & "010000"), Frame("0BA5000002" & "05"))
            ' The rise/fall box has no PerformClick, so a mouse down and up is sent to it; this
            ' changes the alarm payload from 01 to 00.
            Click(Master.Txt_IntAlarmRiseFall)
            Press(Master.Cmd_IntAlarm)
            Device.Converse(Comm, Frame("0BA50002" & "05" & "000000"), Frame("0BA5000002" & "05"))
            Press(Master.Cmd_EdgeIOStop)
            ' The stop sends two frames in no fixed order, so they are sorted before comparison.
            Dim Stops As String() = {Device.ReadFrame(), Device.ReadFrame()}
            Array.Sort(Stops)
            Assert.Equal({Frame("0B800002" & "06" & "000001"), Frame("0BA50002" & "06" & "000001")}, Stops)
            Device.Answer(Comm, Frame("0BA5000002" & "06"))

            Master.Txt_PulseNodeId.Text = "0002"
            Master.Txt_IOSetCompare.Text = "000100"
            Master.Txt_IOSetCounter.Text = "000200"
            Click(Master.Txt_PulseRiseFall)
            ' Clicking the pulse edge box switches it to "Falling".
            Assert.Equal("Falling", Master.Txt_PulseRiseFall.Text)
            Press(Master.Cmd_StartPulseCnt)
            ' Starting the count sends four requests, each after the previous reply: compare
            ' 000100, counter 000200, and then two more settings.
            Device.Converse(Comm,
                Frame("0B800002" & "04" & "000100"), Frame("0B80000002" & "04"),
                Frame("0B800002" & "03" & "000200"), Frame("0B80000002" & "03"),
                Frame("0B800002" & "0D" & "000300"), Frame("0B80000002" & "0D"),
                Frame("0B800002" & "0B" & "000000"), Frame("0B80000002" & "0B"))
            Press(Master.Cmd_PulseRead)
            ' Reading fetches the compare value first and then the counter; each reply's last
            ' three bytes are shown unchanged.
            Device.Converse(Comm,
                Frame("0B800002" & "08" & "000000"), Frame("0B80000002" & "08" & "0000AA"),
                Frame("0B800002" & "07" & "000000"), Frame("0B80000002" & "07" & "0000BB"))
            Assert.Equal("0000AA", Master.Txt_IOReadCompare.Text)
            Assert.Equal("0000BB", Master.Txt_IOReadCounter.Text)
            Press(Master.Cmd_PulseStop)
            ' The stop frame goes out without any reply being awaited.
            Assert.Equal(Frame("0B800002" & "06" & "010101"), Device.ReadFrame())
        End Using
    End Sub

    <Fact>
    Public Sub SleepTabConfiguresMasterAndFieldNodeAndStartsTheCycle()
        Using Device As New SerialDevice(77), Main As DM2200MainApplication = OpenMain()
            Dim Master As DM2200MasterFrm = OpenMaster(Main, Device, 77)
            Dim Comm As VersaMeshFramer = Master.BaseStation.Comm
            Master.Txt_ModeMasterRest.Text = "1F"
            Master.Txt_ModeMasterSync.Text = "3C"
            Press(Master.Txt_ModeMasterConf)
            ' The master's sleep setup is three requests: the sync value 3C appears in the second
            ' and the rest value 1F in the third.
            Device.Converse(Comm,
                Frame("02A100051E" & "0000"), Frame("02A1000005" & "1E"),
                Frame("0280000520" & "3C00"), Frame("0280000005" & "20"),
                Frame("0280000521" & "1F000000"), Frame("0280000005" & "21"))

            ' The sleep level box starts at "No Sleep" before any field node is configured.
            Assert.Equal("No Sleep", Master.Txt_ModeSleepLevel.Text)
            Master.Txt_ModeNodeId.Text = "0002"
            Master.Txt_ModeSleepDuration.Text = "0A"
            Press(Master.Cmd_ModeFieldConf)
            ' The field-node setup first queries node 0002 and then sends three settings, each
            ' after the previous reply; the duration 0A appears in the third setting.
            Device.Converse(Comm,
                Frame("019300021E"), Frame("0193000002" & "1E" & "0207"),
                Frame("029400021E" & "0007"), Frame("0294000002" & "1E"),
                Frame("029500021F" & "0A000000"), Frame("0295000002" & "1F"),
                Frame("029600021E" & "0102"), Frame("0296000002" & "1E"))

            Press(Master.Cmd_ModeMasterStart)
            Assert.Equal(Frame("029600051E" & "0200"), Device.ReadFrame())
            ' Starting the cycle sends payload 0200 and relabels the button "Stop Sleep"; pressing
            ' it again sends 0000.
            Assert.Equal("Stop Sleep", Master.Cmd_ModeMasterStart.Text)
            Press(Master.Cmd_ModeMasterStart)
            Assert.Equal(Frame("029600051E" & "0000"), Device.ReadFrame())
        End Using
    End Sub
End Class
