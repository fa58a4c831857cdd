' Holds the state that the base-station master form shares across its partial-class parts: manual
' and automatic instruction packets, holders for response, output and diagnostics packets, a base
' station object whose events the form can handle, binding and startup flags, and the WithEvents
' controls of a tabbed layout. Inst, AutoInst and CurrentlyActiveUnboundNode are created with the
' form, while the other object fields start as Nothing and must be assigned before their members
' are read. The constructor builds the base Form first and then calls InitializeComponent. Option
' Strict Off lets this class use implicit narrowing conversions and late binding, and Option
' Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports System
Imports Microsoft.VisualBasic.ControlChars

''' Production Master Forms for DM Base Station

Partial Public Class DM2200MasterFrm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Inst and AutoInst are two separate objects, each created when the form is, so filling in a
    ''' manual packet does not change the packet used for automatic sends, and neither is Nothing
    ''' when the first handler runs.
    ''' </summary>
    Private Inst As ProtocolPackets.Instruction = New ProtocolPackets.Instruction                  'Manual Instruction packet
    Private AutoInst As ProtocolPackets.Instruction = New ProtocolPackets.Instruction               'Automatic Instruction packet
    ''' <summary>
    ''' Resp, OutMsg and Diag are declared without New, so no instance is created here. A value has
    ''' to be assigned to each one before its members are read.
    ''' </summary>
    Private Resp As ProtocolPackets.Response                        'Response packet
    Private OutMsg As ProtocolPackets.MessageOutput                 'MessageOutput object
    Private Diag As ProtocolPackets.Diagnostics                     'Diagnostics packet
    ''' <summary>
    ''' The unboundNode object here is created eagerly, unlike the UnboundNode field further down,
    ''' which has the same type but starts as Nothing. Because it is declared with Dim at class
    ''' level, it is private to the form.
    ''' </summary>
    Dim CurrentlyActiveUnboundNode As NetworkNodes.UnboundNode = New NetworkNodes.UnboundNode
    '**********************************************************************************************************************
    Const SendSNACK As Boolean = False          'System uses Priority and SNACKs to guarantee msg delivery
    '**********************************************************************************************************************
    Const NumberOfACKBeforeSNACK As Integer = 5
    ''' <summary>
    ''' MsgStCounts is a Short, so it holds values from -32,768 to 32,767. Under Visual Basic's
    ''' default checked arithmetic, adding past the top of that range raises OverflowException
    ''' instead of wrapping.
    ''' </summary>
    Dim MsgStCounts As Short

    'Declares the BaseStation as specialized DataLinkNode
    Public WithEvents BaseStation As NetworkNodes.BaseStation

    ''' <summary>
    ''' UnboundNode starts as Nothing, separately from CurrentlyActiveUnboundNode above. Code that
    ''' reads this field must first make sure something has been assigned to it.
    ''' </summary>
    Dim UnboundNode As NetworkNodes.UnboundNode
    ''' <summary>
    ''' Startup, ConfgHost, BindDataNode, UpdateESNTable and LookingtoBindNode are Boolean fields,
    ''' so each starts as False when the form is constructed. Each keeps its value only until some
    ''' handler sets it.
    ''' </summary>
    Dim Startup As Boolean 'flag to decide if havent logged on yet
    Dim ConfgHost As Boolean 'flag to decide if first configure host has been checked
    Dim BindDataNode As Boolean 'flag to decide if first configure node has been pressed
    Dim UpdateESNTable As Boolean 'flag to decide it the ESN is in the table or not
    Dim LookingtoBindNode As Boolean 'This flag is wether true that the program is looking to bind a joining node after the master calls binddatanode method.
    ''' <summary>
    ''' Label56, Chk_StartupScan and GroupBox8 are declared here among the state fields rather than
    ''' with the other controls. As WithEvents fields, any handler with a Handles clause on them is
    ''' attached whenever a control is assigned to the field and detached when the field is
    ''' replaced.
    ''' </summary>
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Chk_StartupScan As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' SendToAllNodes starts as False, like the other Boolean fields.
    ''' </summary>
    Dim SendToAllNodes As Boolean           'Sends all application nodes the same information
    'This event is fire every time the base station recives a sensor report.
    Public Event NewSensorReport As NewSensorReportEventHandler

    ''' <summary>
    ''' MyBase.New runs first. Visual Basic then runs the field initializers above, creating Inst,
    ''' AutoInst and CurrentlyActiveUnboundNode, before InitializeComponent runs. As a result, those
    ''' three objects already exist when the controls are set up.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Friend WithEvents Lbl_Scanning As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
#Enable Warning BC42105
#Enable Warning BC42105
    ''' <summary>
    ''' Txt_PollingInterval, Txt_ModeNodeId, Txt_GenIONodeId and Txt_EdgeNodeID are TextBoxes.
    ''' Whatever they hold reaches code as text, and with Option Strict Off it can be converted
    ''' implicitly, so non-numeric input fails only at the point where it is converted.
    ''' </summary>
    Friend WithEvents Txt_PollingInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Txt_ModeNodeId As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_ModeMasterStart As System.Windows.Forms.Button
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Txt_GenIONodeId As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Txt_EdgeNodeID As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ToolTip1 is a single component that supplies hover text for whichever controls it is given
    ''' text for.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
#Enable Warning BC42105
#Enable Warning BC42105
    Friend WithEvents Cmd_poll As System.Windows.Forms.Button
    Friend WithEvents Label42 As System.Windows.Forms.Label
    ''' <summary>
    ''' Chk_InstOpRefSetMSB and Combo_InstNodeId sit with the instruction-entry controls. Their
    ''' Checked and selected values are read directly from the controls; nothing in this class
    ''' caches them.
    ''' </summary>
    Friend WithEvents Chk_InstOpRefSetMSB As System.Windows.Forms.CheckBox
    Friend WithEvents Combo_InstNodeId As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Txt_PulseCreg As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_DataMode As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Tab_BindNode As System.Windows.Forms.TabPage
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Lst_UnboundNodes As System.Windows.Forms.ListBox
    Friend WithEvents Txt_BindESN As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_BindClear As System.Windows.Forms.Button
    Friend WithEvents Cmd_BindSend As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Txt_BindHops As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Txt_BindNeighbor As System.Windows.Forms.TextBox
    Friend WithEvents Txt_BindNodeId As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_Master As System.Windows.Forms.Button
    Friend WithEvents Tab_ConfgHost As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Txt_Encryp_Key As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Encryp_Mode As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Txt_HostNID As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Txt_HostNodeId As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Txt_HostBecanFreq As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Txt_HostWarn As System.Windows.Forms.TextBox
    Friend WithEvents Txt_HostBad As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Cmd_ConfigureHost As System.Windows.Forms.Button
    ''' <summary>
    ''' Tab_Auto and Tab_Manual are TabControls, which hold pages. The other Tab_ fields, such as
    ''' Tab_BindNode, Tab_ConfgHost, Tab_Diag and Tab_Modes, are TabPages placed inside such
    ''' controls.
    ''' </summary>
    Friend WithEvents Tab_Auto As System.Windows.Forms.TabControl
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Txt_RespAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Txt_RespPayload As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Txt_RespOpRef As System.Windows.Forms.TextBox
    Friend WithEvents Txt_RespOpCode As System.Windows.Forms.TextBox
    Friend WithEvents Txt_RespParaAttr As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Cmd_Port As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Txt_PortNumber As System.Windows.Forms.TextBox
    Friend WithEvents Txt_RespCmdString As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Txt_RespRet As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_Clear As System.Windows.Forms.Button
    Friend WithEvents Tab_Instructions As System.Windows.Forms.TabPage
    Friend WithEvents Txt_InstOpRef As System.Windows.Forms.TextBox
    Friend WithEvents Txt_InstCmdString As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Cmd_Send As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Txt_InstPayload As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Combo_InstParaAttr As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_InstOpCode As System.Windows.Forms.ComboBox
    Friend WithEvents Notification As System.Windows.Forms.GroupBox
    Friend WithEvents Tab_Response As System.Windows.Forms.TabPage
    Friend WithEvents Txt_Notify As System.Windows.Forms.TextBox
    Friend WithEvents Tab_Output As System.Windows.Forms.TabPage
    Friend WithEvents Txt_OutputType As System.Windows.Forms.TextBox
    Friend WithEvents Txt_OutputPayload As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Txt_OutputOpcode As System.Windows.Forms.TextBox
    Friend WithEvents Txt_OutputCmdStr As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_OutputClear As System.Windows.Forms.Button
    Friend WithEvents Cmd_NotifyClear As System.Windows.Forms.Button
    ''' <summary>
    ''' The Txt_ prefix does not always mean a TextBox. Txt_AutoManual and Txt_ModeMasterConf are
    ''' Buttons, and Txt_CurrentESN and Txt_CurrentNodeId are Labels, so go by the declared type
    ''' when changing these controls.
    ''' </summary>
    Friend WithEvents Txt_AutoManual As System.Windows.Forms.Button
    Friend WithEvents Tab_Manual As System.Windows.Forms.TabControl
    Friend WithEvents Tab_Diag As System.Windows.Forms.TabPage
    Friend WithEvents Cmd_DiagClear As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Txt_DiagValue As System.Windows.Forms.TextBox
    Friend WithEvents Txt_DiagSystem As System.Windows.Forms.TextBox
    Friend WithEvents Txt_DiagCmdStr As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Txt_CurrentESN As System.Windows.Forms.Label
    Friend WithEvents Txt_CurrentNodeId As System.Windows.Forms.Label
    Friend WithEvents Cmd_MsgLogOn As System.Windows.Forms.Button
    ''' <summary>
    ''' Mnu_UnboundNodeFunctions uses the older Windows Forms ContextMenu, with MenuItem entries
    ''' Mnu_Remove and Mnu_Select. These raise Click events rather than the ToolStrip events of
    ''' ContextMenuStrip.
    ''' </summary>
    Friend WithEvents Mnu_UnboundNodeFunctions As System.Windows.Forms.ContextMenu
    Friend WithEvents Mnu_Remove As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Select As System.Windows.Forms.MenuItem
    Friend WithEvents Label39 As System.Windows.Forms.Label
    ''' <summary>
    ''' Chk_Acks is a CheckBox, so its Checked property holds only True or False.
    ''' </summary>
    Friend WithEvents Chk_Acks As System.Windows.Forms.CheckBox
    Friend WithEvents Tab_GeneralIO As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Txt_IOPIN As System.Windows.Forms.TextBox
    Friend WithEvents Txt_IOConfigHighLow As System.Windows.Forms.TextBox
    Friend WithEvents Txt_IOConfigInOut As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Cmd_IORead As System.Windows.Forms.Button
    Friend WithEvents CMD_IOConfig As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Txt_IOConfigAnaDig As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Txt_IOReadValue As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Txt_IOReadAnaDig As System.Windows.Forms.TextBox
    Friend WithEvents Tab_EdgeDet As System.Windows.Forms.TabPage
    Friend WithEvents Cmd_EdgeIOStop As System.Windows.Forms.Button
    Friend WithEvents Tab_Modes As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Txt_ModeSleepLevel As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Cmd_ModeFieldConf As System.Windows.Forms.Button
    Friend WithEvents Txt_ModeMasterConf As System.Windows.Forms.Button
    Friend WithEvents Txt_ModeMasterSync As System.Windows.Forms.TextBox
    Friend WithEvents Txt_ModeMasterRest As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Txt_ModeSleepDuration As System.Windows.Forms.TextBox
    Friend WithEvents Tab_Data As System.Windows.Forms.TabPage
    Friend WithEvents cmd_dataClear As System.Windows.Forms.Button
    Friend WithEvents Txt_DataText As System.Windows.Forms.TextBox
    Friend WithEvents Tab_PulseCnt As System.Windows.Forms.TabPage
    Friend WithEvents Cmd_PulseStop As System.Windows.Forms.Button
    ''' <summary>
    ''' Frame12 is an ordinary GroupBox, in spite of its name, and it groups Txt_PulseNodeId with
    ''' the pulse-counting controls around it.
    ''' </summary>
    Friend WithEvents Frame12 As System.Windows.Forms.GroupBox
    Friend WithEvents Txt_PulseNodeId As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Txt_PulseRiseFall As System.Windows.Forms.TextBox
    Friend WithEvents Txt_IOSetCounter As System.Windows.Forms.TextBox
    Friend WithEvents Txt_IOSetCompare As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Txt_IOReadCompare As System.Windows.Forms.TextBox
    Friend WithEvents Txt_IOReadCounter As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_StartPulseCnt As System.Windows.Forms.Button
    Friend WithEvents Cmd_PulseRead As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    ''' <summary>
    ''' Cmd_IntAlarm and Txt_IntAlarmRiseFall sit among the pulse-counting controls. The rise/fall
    ''' value in the text box is plain text until some code converts it.
    ''' </summary>
    Friend WithEvents Cmd_IntAlarm As System.Windows.Forms.Button
    Friend WithEvents Txt_IntAlarmRiseFall As System.Windows.Forms.TextBox
    Friend WithEvents Txt_PulseMode As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
#Disable Warning BC42105
#Disable Warning BC42105
    ''' <summary>
    ''' Opcode and NodeId are Booleans, not numeric codes. Each holds only True or False and starts
    ''' as False.
    ''' </summary>
    Dim Opcode As Boolean
    Dim NodeId As Boolean
    ''' <summary>
    ''' IORefresh, DigitalInput and AnalogInput are Public, so code outside the form can read and
    ''' set them directly. All three start as False.
    ''' </summary>
    Public IORefresh As Boolean
    Public DigitalInput As Boolean
    Public AnalogInput As Boolean
    ''' <summary>
    ''' ConfigurePulseCounting starts as False and is private to the form.
    ''' </summary>
    Dim ConfigurePulseCounting As Boolean
    ''' <summary>
    ''' Form1_Load sets Edge and FieldNodeSleepLevel to match the captions the window opens with.
    ''' </summary>
    Dim Edge As NetworkNodes.BaseStation.RisingFalling
    ''' <summary>
    ''' Before anything assigns them, Edge and FieldNodeSleepLevel hold their enum's zero value.
    ''' That value need not be one of the named members.
    ''' </summary>
    Dim FieldNodeSleepLevel As NetworkNodes.BaseStation.DutyCycleSleepLevels
    ''' <summary>
    ''' The components field is an IContainer that starts as Nothing. Anything added to it only
    ''' exists once some code creates the container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
