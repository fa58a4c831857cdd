Partial Public Class DM2200MainApplication
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  Do not modify it
    'using the code editor.
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_AutoOn As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_AutoOff As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Manual As System.Windows.Forms.MenuItem
    Friend WithEvents TimeSlot As System.Windows.Forms.Timer
    Friend WithEvents MenuBridge As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHost As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Sniffer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_ClearDatalog As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_LoggingOn As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_LoggingOff As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_OpenLog As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_CloseLog As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_About As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuHost = New System.Windows.Forms.MenuItem
        Me.MenuBridge = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.Mnu_AutoOn = New System.Windows.Forms.MenuItem
        Me.Mnu_AutoOff = New System.Windows.Forms.MenuItem
        Me.Mnu_Manual = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Mnu_OpenLog = New System.Windows.Forms.MenuItem
        Me.Mnu_CloseLog = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.Mnu_ClearDatalog = New System.Windows.Forms.MenuItem
        Me.Mnu_LoggingOn = New System.Windows.Forms.MenuItem
        Me.Mnu_LoggingOff = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.Mnu_About = New System.Windows.Forms.MenuItem
        Me.Mnu_Sniffer = New System.Windows.Forms.MenuItem
        Me.TimeSlot = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem3, Me.MenuItem6, Me.MenuItem5})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuHost, Me.MenuBridge})
        Me.MenuItem1.Text = "Nodes"
        '
        'MenuHost
        '
        Me.MenuHost.Index = 0
        Me.MenuHost.Text = "Master Node"
        '
        'MenuBridge
        '
        Me.MenuBridge.Index = 1
        Me.MenuBridge.Text = "Field Node"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.Mnu_Manual})
        Me.MenuItem3.Text = "Ports"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_AutoOn, Me.Mnu_AutoOff})
        Me.MenuItem4.Text = "Auto Detect"
        '
        'Mnu_AutoOn
        '
        Me.Mnu_AutoOn.Index = 0
        Me.Mnu_AutoOn.Text = "On"
        '
        'Mnu_AutoOff
        '
        Me.Mnu_AutoOff.Checked = True
        Me.Mnu_AutoOff.Index = 1
        Me.Mnu_AutoOff.Text = "Off"
        '
        'Mnu_Manual
        '
        Me.Mnu_Manual.Index = 1
        Me.Mnu_Manual.Text = "Run Manual"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem7})
        Me.MenuItem6.Text = "Log"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_OpenLog, Me.Mnu_CloseLog})
        Me.MenuItem2.Text = "Log File"
        '
        'Mnu_OpenLog
        '
        Me.Mnu_OpenLog.Index = 0
        Me.Mnu_OpenLog.Text = "Open Log"
        '
        'Mnu_CloseLog
        '
        Me.Mnu_CloseLog.Index = 1
        Me.Mnu_CloseLog.Text = "Close Log"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_ClearDatalog, Me.Mnu_LoggingOn, Me.Mnu_LoggingOff})
        Me.MenuItem7.Text = "Logging"
        '
        'Mnu_ClearDatalog
        '
        Me.Mnu_ClearDatalog.Index = 0
        Me.Mnu_ClearDatalog.Text = "Clear Message Log"
        '
        'Mnu_LoggingOn
        '
        Me.Mnu_LoggingOn.Index = 1
        Me.Mnu_LoggingOn.Text = "All Logging On"
        '
        'Mnu_LoggingOff
        '
        Me.Mnu_LoggingOff.Index = 2
        Me.Mnu_LoggingOff.Text = "All Logging Off"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_About})
        Me.MenuItem5.Text = "Help"
        '
        'Mnu_About
        '
        Me.Mnu_About.Index = 0
        Me.Mnu_About.Text = "About"
        '
        'Mnu_Sniffer
        '
        Me.Mnu_Sniffer.Index = -1
        Me.Mnu_Sniffer.Text = ""
        '
        'TimeSlot
        '
        '
        'MainApplication
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = My.Resources.Resources.BackGroundImage1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(594, 547)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "MainApplication"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DM2200 Utility"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

End Class
