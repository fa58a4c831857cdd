' The MDI main window opens bridge, sniffer and master child windows, and gives each its own
' network node. All the nodes share one log file and one start clock tick. A single logging flag,
' set from the menu, is pushed to every node already open and copied into each new one. The log
' file is opened through a save dialog and closed by menu or when the window closes. USB port
' detection is switched on and off by attaching and detaching handlers on the port notifier, and
' current ports can also be listed on demand.
Partial Public Class DM2200MainApplication
    ' Static Data

    Private Const maxcount As Short = 50


    ' Non Static Data
    ' Form Data
    Private WithEvents USBNotifier As USB_SiLabs.USB_NotificationClass
    Private USBData As USB_SiLabs.USB_DataClass
    ''' <summary>
    ''' One log shared by every node this window creates, so all message logging goes to the same
    ''' file.
    ''' </summary>
    Private DB As New Dataloggers.LogFile
    ''' <summary>
    ''' Logging state for the whole application; new windows read it so they start in step with
    ''' windows already open.
    ''' </summary>
    Private AllLoggingOn As Boolean
    Private HostForm As DM2200MasterFrm

    ''' <summary>
    ''' Windows are added here as they open; the logging menus walk these lists to switch every node
    ''' at once.
    ''' </summary>
    Private SnifferFrmList As New ArrayList
    Private BridgeFrmList As New ArrayList
    Private AboutFrm As About


    ' Network Data 

    Private WithEvents BaseStation As NetworkNodes.DataLinkNode

    ''' <summary>
    ''' Captured once at load and passed to every node, so the nodes measure time from the same
    ''' starting point.
    ''' </summary>
    Private GlobalStartClockTick As Long

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler Me.Closing, AddressOf MainApplication_UnLoad
        ' The Auto On and Auto Off items are wired here rather than with Handles, and their
        ' handlers keep the two check marks opposite each other.
        AddHandler Mnu_AutoOn.Click, AddressOf Mnu_AutoOn_Click
        AddHandler Mnu_AutoOff.Click, AddressOf Mnu_AutoOff_Click
    End Sub

    Private Sub MainApplication_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Init Standard Fomr Data
        USBNotifier = New USB_SiLabs.USB_NotificationClass
        TimeSlot.Enabled = False
        ' The slot timer is prepared at 1300 ms but left disabled.
        TimeSlot.Interval = 1300
        Me.GlobalStartClockTick = RTools.Util.HighResClock.NowTicks
        Me.AllLoggingOn = False
    End Sub
    Private Sub ShowAbout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_About.Click
        If Me.AboutFrm Is Nothing Then
            Me.AboutFrm = New About
        End If
        ' A form that was closed is no longer visible, so a fresh About window is built each time
        ' rather than reusing the old instance; a visible one is left alone.
        If Me.AboutFrm.Visible = True Then
            ' Blank
        Else
            Me.AboutFrm = New About
            Me.AboutFrm.MdiParent = Me
            Me.AboutFrm.Show()
        End If

    End Sub

    Private Sub MenuBridge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuBridge.Click
        Dim mainChild As BridgeFrm
        Dim dataNode As NetworkNodes.DataLinkNode
        dataNode = New NetworkNodes.DataLinkNode
        dataNode.Log = Me.DB
        dataNode.GlobalStartClick = Me.GlobalStartClockTick
        mainChild = New BridgeFrm
        ' The node flag and the button caption are set together so the button text always matches
        ' the logging state it controls.
        If AllLoggingOn Then
            dataNode.LogMessages = True
            mainChild.Cmd_MsgLogOn.Text = "End Logging"
        Else
            dataNode.LogMessages = False
            mainChild.Cmd_MsgLogOn.Text = "Log Messages"
        End If
        mainChild.Node = dataNode
        mainChild.MdiParent = Me
        Me.BridgeFrmList.Add(mainChild)
        mainChild.Show()

    End Sub


    Private Sub Mnu_Sniffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Sniffer.Click
        Dim dataNode As New NetworkNodes.SnifferNode
        dataNode.Log = Me.DB
        dataNode.GlobalStartClick = Me.GlobalStartClockTick
        Dim mainChild As New SnifferFrm
        If AllLoggingOn Then
            dataNode.LogMessages = True
            mainChild.Cmd_MsgLogOn.Text = "End Logging"
        Else
            dataNode.LogMessages = False
            mainChild.Cmd_MsgLogOn.Text = "Log Messages"
        End If
        mainChild.MdiParent = Me
        mainChild.Node = dataNode
        Me.SnifferFrmList.Add(mainChild)
        mainChild.Show()

    End Sub
    ''' <summary>
    ''' Only one master window may be open at a time, because the window's BaseStation field holds a
    ''' single node.
    ''' </summary>
    Private Sub MenuHost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHost.Click

        If Me.HostForm Is Nothing Then
            Me.HostForm = New DM2200MasterFrm
        End If
        If Me.HostForm.Visible = True Then
            MessageBox.Show("Master Node Already Loaded.")
            Return
        End If
        ' Init to new window
        Me.HostForm = New DM2200MasterFrm

        Try

            ' The node is stored in a field so the logging menus can reach it later; any failure
            ' while building it is shown as a message instead of ending the program.
            Me.BaseStation = New NetworkNodes.BaseStation
            Me.BaseStation.Log = Me.DB
            Me.BaseStation.GlobalStartClick = Me.GlobalStartClockTick
            Me.HostForm.BaseStation = Me.BaseStation
            If AllLoggingOn Then
                Me.BaseStation.LogMessages = True
                Me.HostForm.Cmd_MsgLogOn.Text = "End Logging"
            Else
                Me.BaseStation.LogMessages = False
                Me.HostForm.Cmd_MsgLogOn.Text = "Log Messages"
            End If
            Me.HostForm.MdiParent = Me
            Me.HostForm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Private Sub NewPortAdded(ByRef port As USB_SiLabs.USB_Data)
        MessageBox.Show("New Port Found: " & port.CommPort)
    End Sub
    Private Sub NewPortLost(ByRef port As USB_SiLabs.USB_Data)
        MessageBox.Show("Port Lost: " & port.CommPort)
    End Sub

    Private Sub Mnu_AutoOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The checked item shows whether port detection is on.
        If Not Mnu_AutoOn.Checked Then
            ' The check mark guards against attaching the handlers twice; without it, a second
            ' click would make each port event show two message boxes.
            AddHandler USBNotifier.NewPort, AddressOf NewPortAdded
            AddHandler USBNotifier.LostPort, AddressOf NewPortLost
            Mnu_AutoOn.Checked = True
            Mnu_AutoOff.Checked = False
        End If
    End Sub

    Private Sub Mnu_AutoOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Mnu_AutoOn.Checked Then
            ' Removing the last handler releases the notifier's connection point, which Mono
            ' refuses for a managed object; the handlers are gone by then.
            Try
                ' The catch lets the check marks still flip even when detaching throws.
                RemoveHandler USBNotifier.NewPort, AddressOf NewPortAdded
                RemoveHandler USBNotifier.LostPort, AddressOf NewPortLost
            Catch
            End Try
            Mnu_AutoOn.Checked = False
            Mnu_AutoOff.Checked = True
        End If
    End Sub

    Private Sub Mnu_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Manual.Click
        Dim Dev As New USB_SiLabs.USB_DataClass

        Try
            Me.USBNotifier.GetCurrentPorts()
            ' GetCurrentPorts takes a snapshot, then Getnext fills Dev with one port per call
            ' until it returns False, giving one message per port. Any exception silently ends the
            ' listing.
            While Me.USBNotifier.Getnext(Dev)
                MessageBox.Show("Comm Port:" & Dev.CommPort)
            End While
        Catch
        End Try
    End Sub

    Private Sub Mnu_ClearDatalog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_ClearDatalog.Click
        If Me.DB.LogFileAvaliable Then
            Me.DB.Clear()
        Else
            MessageBox.Show("No Log File Open.")
        End If
    End Sub

    Private Sub Mnu_LoggingOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_LoggingOn.Click


        ' Logging can only be switched on with a log file open, because the nodes need somewhere
        ' to write.
        If Me.DB.LogFileAvaliable Then
            Me.AllLoggingOn = True
            Dim bridge As BridgeFrm
            Dim sniffer As SnifferFrm
            ' Each group has its own Try, so a failure in one group does not stop the others.
            Try
                For Each bridge In Me.BridgeFrmList
                    bridge.Node.LogMessages = True
                    bridge.Cmd_MsgLogOn.Text = "End Logging"
                Next
            Catch
            End Try
            ' Before any master window has been opened, HostForm is Nothing. The exception is then
            ' caught and skipped.
            Try
                Me.HostForm.Cmd_MsgLogOn.Text = "End Logging"
                Me.BaseStation.LogMessages = True
            Catch
            End Try


            ' used to turn separate sniffer node logging on 
            '      and was used only for separate sniffer node
            '      logging. Now duplicated with the variable AllLogging
            Try
                For Each sniffer In Me.SnifferFrmList
                    sniffer.Node.LogMessages = True
                    sniffer.Cmd_MsgLogOn.Text = "End Logging"

                Next
            Catch
            End Try
        Else
            MessageBox.Show("No Log File Open. Go to Log File and Open a File")
        End If
    End Sub

    Private Sub Mnu_LoggingOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_LoggingOff.Click
        ' The off path mirrors the on path but keeps the same file check, so it does nothing apart
        ' from a message when no file is open.
        If Me.DB.LogFileAvaliable Then
            Me.AllLoggingOn = False
            Dim bridge As BridgeFrm
            Dim sniffer As SnifferFrm
            Try
                For Each bridge In Me.BridgeFrmList
                    bridge.Cmd_MsgLogOn.Text = "Log Messages"
                    bridge.Node.LogMessages = False
                Next
            Catch
            End Try
            Try
                Me.HostForm.Cmd_MsgLogOn.Text = "Log Messages"
                Me.BaseStation.LogMessages = False
            Catch
            End Try
            Try
                For Each sniffer In Me.SnifferFrmList
                    sniffer.Node.LogMessages = False
                    sniffer.Cmd_MsgLogOn.Text = "Log Messages"

                Next
            Catch
            End Try
        Else
            MessageBox.Show("No Log File Open.")
        End If
    End Sub

    Private Sub Mnu_OpenLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_OpenLog.Click
        If Me.DB.LogFileAvaliable Then
            MessageBox.Show("Log File is already open.")
        Else
            ' The file is opened in the FileOk handler, not here, so cancelling the dialog leaves
            ' no log open.
            Me.SaveFileDialog1.ShowDialog()
        End If
    End Sub

    Private Sub SaveFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        ' FileOk fires only when the user confirms a name in the dialog.
        DB.Open(Me.SaveFileDialog1.FileName.ToString)
    End Sub

    Private Sub Mnu_CloseLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_CloseLog.Click
        If Me.DB.LogFileAvaliable Then
            ' Logging is switched off first, while the file check still passes, so that the nodes
            ' stop writing before the file underneath them is closed.
            Mnu_LoggingOff_Click(sender, e)
            Me.DB.Close()
        End If
    End Sub

    ''' <summary>
    ''' This is attached to Closing in the constructor, so it runs before the window goes away.
    ''' </summary>
    Private Sub MainApplication_UnLoad(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Closing the main window closes the log file, as Close Log does.
        Mnu_CloseLog_Click(sender, e)
    End Sub

End Class
