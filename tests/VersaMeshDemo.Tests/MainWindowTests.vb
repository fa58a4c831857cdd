Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports NetworkNodes
Imports Xunit

<Collection("serial")>
Public Class MainWindowTests
    <Fact>
    Public Sub MainWindowOpensWithItsMenusAndBackground()
        Using Main As DM2200MainApplication = OpenMain()
            Assert.Equal("DM2200 Utility", Main.Text)
            Assert.NotNull(Main.BackgroundImage)
            ' The window uses a classic MainMenu; its top-level items must appear in exactly this
            ' order.
            Assert.Equal({"Nodes", "Ports", "Log", "Help"}, Main.Menu.MenuItems.Cast(Of MenuItem).Select(Function(M) M.Text))
        End Using
    End Sub

    <Fact>
    Public Sub NodeAndHelpMenusOpenTheirWindows()
        Using Main As DM2200MainApplication = OpenMain()
            ' The field-node item is clicked twice to show that each click opens a new window. The
            ' master and About items open one window each.
            Main.MenuBridge.PerformClick()
            Main.MenuBridge.PerformClick()
            Main.MenuHost.PerformClick()
            Main.Mnu_About.PerformClick()
            Dim Fields As BridgeFrm() = Main.MdiChildren.OfType(Of BridgeFrm).ToArray()
            Assert.Equal(2, Fields.Length)
            Assert.All(Fields, Sub(F) Assert.IsType(Of DataLinkNode)(F.Node))
            ' Each field window must own its own DataLinkNode rather than share one.
            Assert.NotSame(Fields(0).Node, Fields(1).Node)
            Assert.IsType(Of BaseStation)(Main.MdiChildren.OfType(Of DM2200MasterFrm).Single().BaseStation)
            Dim AboutWindow As About = Main.MdiChildren.OfType(Of About).Single()
            Assert.StartsWith("Version ", AboutWindow.Lbl_Version.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AutoDetectOnAndOffWireThePortHandlers()
        Using Main As DM2200MainApplication = OpenMain()
            ' The notifier's advised sinks are the handlers Auto Detect adds.
            Dim Sinks As ICollection = CType(Member(Member(Main, "USBNotifier"), "m_Sinks"), ICollection)
            Main.Mnu_AutoOn.PerformClick()
            Main.Mnu_AutoOn.PerformClick()
            ' After two clicks on Auto On the notifier holds two sinks, and Auto Off must remove
            ' every one of them.
            Assert.Equal(2, Sinks.Count)
            Assert.True(Main.Mnu_AutoOn.Checked)
            Assert.False(Main.Mnu_AutoOff.Checked)
            Main.Mnu_AutoOff.PerformClick()
            Assert.Equal(0, Sinks.Count)
            Assert.True(Main.Mnu_AutoOff.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub LogMenuOpensClearsSwitchesAndClosingTheWindowClosesIt()
        Dim LogPath As String = Path.GetTempFileName()
        ' The log starts with a line of text so that the clear step can be seen to empty it.
        File.WriteAllText(LogPath, "earlier" & vbLf)
        Try
            Using Main As DM2200MainApplication = OpenMain()
                Main.MenuBridge.PerformClick()
                Main.MenuHost.PerformClick()
                Main.Mnu_Sniffer.PerformClick()
                Dim Field As BridgeFrm = Main.MdiChildren.OfType(Of BridgeFrm).Single()
                Dim Master As DM2200MasterFrm = Main.MdiChildren.OfType(Of DM2200MasterFrm).Single()
                Dim Sniffer As SnifferFrm = Main.MdiChildren.OfType(Of SnifferFrm).Single()
                OpenLog(Main, LogPath)
                ' LogFileAvaliable turns true once the scripted Save As dialog has been answered.
                Assert.True(Log(Main).LogFileAvaliable)

                ' Logging On in the main menu reaches every open window, setting each node's flag
                ' and its button caption.
                Main.Mnu_LoggingOn.PerformClick()
                Assert.True(Field.Node.LogMessages)
                Assert.Equal("End Logging", Field.Cmd_MsgLogOn.Text)
                Assert.True(Master.BaseStation.LogMessages)
                Assert.Equal("End Logging", Master.Cmd_MsgLogOn.Text)
                Assert.Equal("End Logging", Sniffer.Cmd_MsgLogOn.Text)

                Main.Mnu_LoggingOff.PerformClick()
                Assert.False(Field.Node.LogMessages)
                Assert.Equal("Log Messages", Field.Cmd_MsgLogOn.Text)
                Assert.False(Master.BaseStation.LogMessages)
                ' For the sniffer, only switching off is checked on the node's flag; switching on
                ' is checked only through the caption.
                Assert.False(Sniffer.Node.LogMessages)
                Assert.Equal("Log Messages", Sniffer.Cmd_MsgLogOn.Text)

                ' A window's own button switches its logging while a log is open.
                Master.Cmd_MsgLogOn.PerformClick()
                Assert.True(Master.BaseStation.LogMessages)

                ' Clear Data log truncates the file to zero bytes, removing the line written
                ' before the log was opened.
                Main.Mnu_ClearDatalog.PerformClick()
                Assert.Equal(0, New FileInfo(LogPath).Length)

                ' Closing the main window closes the log and switches off the master's logging.
                ' The Using block then disposes a form that is already closed.
                Main.Close()
                Assert.False(Log(Main).LogFileAvaliable)
                Assert.False(Master.BaseStation.LogMessages)
            End Using
        Finally
            File.Delete(LogPath)
        End Try
    End Sub

    <Fact>
    Public Sub SnifferWindowShowsEachPacketWithItsTypeAndAClosedPortStaysClosed()
        Using Device As New SerialDevice(65), Main As DM2200MainApplication = OpenMain()
            Main.Mnu_Sniffer.PerformClick()
            Dim Sniffer As SnifferFrm = Main.MdiChildren.OfType(Of SnifferFrm).Single()
            Sniffer.Txt_PortNumber.Text = "65"
            Sniffer.Cmd_Port.PerformClick()
            ' The sniffer reads a bracketed packet line ending in a line feed.
            Device.Device.Write("[0012 06 1F 10]" & vbLf)
            Pump(Function() Sniffer.Txt_Messages.Text <> "")
            ' The window puts the packet's type label, here "s-Msg ST-", in front of the packet
            ' text.
            Assert.Contains("s-Msg ST-[0012 06 1F 10]", Sniffer.Txt_Messages.Text)

            ' The lock-up timer, started by the packet, must not reopen the port the user closed.
            Sniffer.Cmd_Port.PerformClick()
            Assert.Equal("Open", Sniffer.Cmd_Port.Text)
            ' Waiting half a second lets the lock-up timer fire if it is going to; the port the
            ' user closed must still be closed afterwards.
            Dim Waited As Date = Date.Now.AddMilliseconds(500)
            Pump(Function() Date.Now > Waited)
            Assert.False(Sniffer.Node.Comm.IsOpen())
        End Using
    End Sub
End Class
