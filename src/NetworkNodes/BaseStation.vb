Imports ProtocolPackets
Imports System.Windows.Forms
''' <summary>
''' Base Station Class implements the functionality for the Genesis Base Station node.
''' </summary>
''' <remarks>
''' From the base station, the following functions are performed:
'''     Configure Host
'''     Configure Bridge
'''     Bind a node on the network
'''     Find Neighbors.
''' </remarks>
Public Class BaseStation
    Inherits DataLinkNode
#Region "Members"
    ''' <summary>
    ''' This private member contains the list of network nodes that is discovered.
    ''' </summary>
    ''' <remarks></remarks>
    Public NetworkNodes As New ArrayList
#Region "Polling Members"
    ''' <summary>
    ''' Descibes the polling type, Poll all units or poll a single unit.
    ''' </summary>
    ''' <remarks>
    ''' This private member is used to determine which polling is currently being 
    ''' performed by the base station.
    ''' </remarks>
    Private CurrentPollType As PollingTypes
    ''' <summary>
    ''' This private member is used to flag when the base station is polling.
    ''' </summary>
    ''' <remarks>
    ''' This private member is use to flag when polling is active.
    ''' </remarks>
    Private IsPolling As Boolean
    ''' <summary>
    ''' Describes the callback function that is passed by the main EVO client.
    ''' </summary>
    ''' <remarks></remarks>
    Private PollingCallback As MacroCallback
    ''' <summary>
    ''' The node id that the polling object will poll.
    ''' </summary>
    ''' <remarks></remarks>
    Private PollingNode As String
    ''' <summary>
    ''' This vaiable represents the current instruction that is to be sent
    ''' to the node ont he network.
    ''' </summary>
    ''' <remarks></remarks>
    Private PollingInst As Instruction
    ''' <summary>
    ''' This private member is used to time the response for polling.
    ''' </summary>
    ''' <remarks>
    ''' If a response is not recieved from a node, the node will be sent the instruction again.
    ''' </remarks>
    Protected WithEvents PollingTimeOutTimer As New System.Timers.Timer
#End Region
#Region "Global Members"
    ''' <summary>
    ''' This private member is used for when the base station is either polling all nodes.
    ''' </summary>
    ''' <remarks></remarks>
    Private SendToAllNodesCount As Integer
#End Region
#Region "Neighborhood Search"
    ''' <summary>
    ''' This private member is used to tell the Find all neigbors state machine
    ''' to continue.
    ''' </summary>
    ''' <remarks></remarks>
    Private NetworkSearch As Boolean
    ''' <summary>
    ''' This private member represents the current node that has been requested to find all neigbors.
    ''' </summary>
    ''' <remarks></remarks>
    ''' ''' This ID is used as the index to step through the Networknodes arraylist.
    Private CurrentNode As Int16
    ''' <summary>
    ''' This private member represents the instruction that is sent to discover
    ''' all nodes on the network.
    ''' </summary>
    ''' <remarks></remarks>
    Private NeighborHoodInst As Instruction
    ''' <summary>
    ''' This private member represents the callback for when the last node has been polled.
    ''' </summary>
    ''' <remarks></remarks>
    Private NetworkSearchCallback As MacroCallback
    ''' <summary>
    ''' This private member is used to time the responses when the base station is looking for all nodes on the netwrok.
    ''' </summary>
    ''' <remarks></remarks>
    Protected WithEvents NetworkSearchTimeOutTimer As New System.Timers.Timer
#End Region
#Region "Nodeid property memers"
    ''' <summary>
    ''' This variable represents the new master node id that is to be set on the base station.
    ''' </summary>
    ''' <remarks></remarks>
    ''' This value shall be in ascii hex format.
    Private mnodeid As String
#End Region
#End Region
#Region "Network ID Property and events"
    ''' <summary>
    ''' This variable represents the new Master network id that is to be set on the base statoin.
    ''' </summary>
    ''' <remarks></remarks>
    ''' This is a 2 byte value. It shall be in ascii hex format
    Private mnetid As String
#End Region
#Region "Configure Host Members"
    ''' <summary>
    ''' Stores the New Link Hub node id.
    ''' </summary>
    ''' <remarks></remarks>
    Private mLH As String
    ''' <summary>
    ''' Stores the new parent connectivity mode.
    ''' </summary>
    ''' <remarks></remarks>
    Private mParCon As String
    ''' <summary>
    ''' Stores the encryption mode to be used.
    ''' </summary>
    ''' <remarks></remarks>
    Private mEncr_M As String
    ''' <summary>
    ''' Stores the encryption key to be used.
    ''' </summary>
    ''' <remarks></remarks>
    Private mEncr_K As String
    ''' <summary>
    ''' Stores the Beacon period
    ''' </summary>
    ''' <remarks></remarks>
    Private mBeacFreq As String
    ''' <summary>
    ''' Private member to store the call back to the client
    ''' </summary>
    ''' <remarks></remarks>
    Private MasterCallBack As MacroCallback
    ''' <summary>
    ''' Private member to determine if a host is being configured.
    ''' </summary>
    ''' <remarks></remarks>
    Private ConfiguringHost As Boolean
    ''' <summary>
    ''' Private member used to timeout the master configuration calls.
    ''' </summary>
    ''' <remarks></remarks>
    Protected WithEvents MasterTimeOutTimer As New System.Timers.Timer
#End Region
#Region "Binding Message"
    ''' <summary>
    ''' This private member is used to determin if a node binding is in process.
    ''' </summary>
    ''' <remarks></remarks>
    Private Binding As Boolean
    ''' <summary>
    ''' This private member stores the up stream callback.
    ''' </summary>
    ''' <remarks></remarks>
    Private BindingCallback As MacroCallback
    ''' <summary>
    ''' This private member is used to store the id of the node that is
    ''' currently being bound.
    ''' </summary>
    ''' <remarks></remarks>
    Private BindingNodeID As String
    ''' <summary>
    ''' This private member is used as a timer to test for reponces from the binding process.
    ''' </summary>
    ''' <remarks></remarks>
    Protected WithEvents BindingTimeOutTimer As New System.Timers.Timer
#End Region
#Region "Configure Bridge Messages"
    ''' <summary>
    ''' This variable is used to determin if a bridge is being configured
    ''' on the network.
    ''' </summary>
    ''' <remarks></remarks>
    Private ConfigureBridge As Boolean
    ''' <summary>
    ''' This variable represents the next instruction to send during bridge setup.
    ''' </summary>
    ''' <remarks></remarks>
    Private ConfigureBridgeInst As New Instruction
    ''' <summary>
    ''' This private variable represents the node to configure it's bridge.
    ''' </summary>
    ''' <remarks></remarks>
    ''' It shall be the node id of the node to configure.
    Private ConfigureBrigeNode As Int16
    ''' <summary>
    ''' This variable represents the callback function to notifythe client
    ''' that the bridge is configured.
    ''' </summary>
    ''' <remarks></remarks>
    Private ConfigureBridgeCallBack As MacroCallback
    ''' <summary>
    ''' This private member is used to time outwhille waiting for responses when configuring the bridge.
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents ConfigureTimeOutTimer As New System.Timers.Timer
#End Region
#Region "Configure Sleep Cycle objects"
    ''' <summary>
    ''' This member is used to configure the nodes sleep cycle.
    ''' </summary>
    ''' <remarks></remarks>
    'Base station sleep
    Private DutyCycleBaseStation As Boolean
    'This variable stores the length of time that the base will rest for.
    Private DutyCycleBaseStationRestInterval As String
    ''' <summary>
    ''' Right-padded with zeros to at least 4 characters before it is sent.
    ''' </summary>
    Private DutyCycleBaseStationSyncInterval As String
    'Fieldnode sleep
    Private DutyCycleFieldNode As Boolean
    Private DutyCycleFieldnodeSleepLevel As DutyCycleSleepLevels
    ''' <summary>
    ''' Right-padded with zeros to at least 8 characters before it is sent.
    ''' </summary>
    Private DutyCycleFieldnodeSleepInterval As String
    'General
    Private DutyCycleStartStop As Boolean
    Private DutyCycleNodeId As String
    ''' <summary>
    ''' Shared by base station and field node sleep setup. Both entry points refuse to start while
    ''' either duty cycle flag is set.
    ''' </summary>
    Protected WithEvents DutyCycleTimeOutTimer As New System.Timers.Timer
    Private DutyCycleCallback As MacroCallback
    Public Enum DutyCycleSleepLevels
        DeepSleep = 1
        LightSleep = 2
        NoSleep = 3
        TransmitOnly = 4
    End Enum
#End Region
#Region "Pin reading\wrtiting"
    Private GeneralIO As Boolean
#Region "Reading a pin value"
    Private ReadingIO As Boolean
    Private GeneralIOCallback As MacroCallback
    Public Delegate Sub IOReadCallback(ByVal NodeID As String, ByVal Pin As String, ByVal AnaOrDig As String, ByVal Pass As Boolean, ByVal value As String)
    Private ReadIOCallback As IOReadCallback
    ''' <summary>
    ''' Shared by ConfigureIO and ReadIO, so one elapsed wait fails whichever of the two is pending.
    ''' </summary>
    Private WithEvents GeneralIOTimeOutTimer As New System.Timers.Timer
#End Region
#End Region
#Region "Configure Field Node Members"
    ''' <summary>
    ''' This private member is used to describe if a node is configureing a node.
    ''' </summary>
    ''' <remarks></remarks>
    Private ConfigureFieldNode As Boolean
    ''' <summary>
    ''' This private member describes the type of node to configure.
    ''' </summary>
    ''' <remarks></remarks>
    Private ConfigureFieldNodeType As FieldNodeType
    ''' <summary>
    ''' This private member is used to store the node id of the current node to configure.
    ''' </summary>
    ''' <remarks></remarks>
    Private ConfigureFieldNodeId As String
    ''' <summary>
    ''' THe call back to the client software once this task is completed.
    ''' </summary>
    ''' <remarks></remarks>
    Private ConfigureFieldNodeCallback As MacroCallback
    ''' <summary>
    ''' THis member is used to time reponses when a node is binding.
    ''' </summary>
    ''' <remarks></remarks>
    Protected WithEvents ConfigureFieldNodeTimeOutTimer As New System.Timers.Timer

    Public Enum FieldNodeType
        Bridge = 1
        Router = 2
        Combo = 3
    End Enum
#End Region
#Region "Edge Detect Member"
    ''' <summary>
    ''' This private member is a flag to indicated if the base station is in the process of binding another node.
    ''' </summary>
    ''' <remarks></remarks>
    Private EdgeDetect As Boolean
    ''' <summary>
    ''' This private member stores the upstream callback.
    ''' </summary>
    ''' <remarks></remarks>
    Private EdgeDetectCallback As MacroCallback
    ''' <summary>
    ''' This variable is used to timeout while waiting for a response.
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents EdgeDetectTimeOutTimer As New System.Timers.Timer
    ''' <summary>
    ''' This enum types represents if the current edge
    ''' detect instruction is either rising or flaing edge.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum RisingFalling As Byte
        ''' <summary>
        ''' The enum value itself is not sent. StartEdgeDetect sends "010000" for RisingEdge and
        ''' "000000" otherwise.
        ''' </summary>
        RisingEdge = 0
        FallingEdge = 1
    End Enum
#End Region
#Region "Network Configuration/Bridging\Routing"
#Region ""
    ''' <summary>
    ''' PollSingleUnit resends to one node every interval until stopped. PollAllUnits cycles through
    ''' NetworkNodes until stopped. SendtoAll visits each listed node once and then reports success.
    ''' </summary>
    Public Enum PollingTypes
        PollSingleUnit = 1
        PollAllUnits = 2
        SendtoAll = 3
    End Enum
#End Region
#End Region
#Region "Reset all base Station Members"
    ''' <summary>
    ''' This function is used to reset all state machine variable to false or zero if integers.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResetAllMembers()
        'Reset the nieghborhood search
        NetworkSearchTimeOutTimer.Stop()
        ' No callback is invoked here, so a client waiting on an operation cleared here hears
        ' neither success nor failure.
        NetworkSearch = False
        'Master configure
        MasterTimeOutTimer.Enabled = False
        ConfiguringHost = False
        'Bridge configure
        ConfigureTimeOutTimer.Enabled = False
        ConfigureBridge = False
        'node discovery
        ConfigureFieldNodeTimeOutTimer.Enabled = False
        ConfigureFieldNode = False
        'Polling
        PollingTimeOutTimer.Enabled = False
        IsPolling = False
        'Duty cycling
        DutyCycleTimeOutTimer.Interval = 5000
        DutyCycleTimeOutTimer.Enabled = False
        DutyCycleBaseStation = False
        DutyCycleFieldNode = False
        'Edge detection
        EdgeDetectTimeOutTimer.Enabled = False
        EdgeDetect = False
    End Sub
#End Region
#Region "Response Handler"
    ''' <summary>
    ''' This function is used to interperate the response from the 
    ''' node it is being sent from.
    ''' </summary>
    ''' <param name="ASCII_STR"></param>
    ''' <param name="ClockTick"></param>
    ''' <remarks></remarks>
    Protected Sub NewBaseStationResponse(ByVal ASCII_STR As String, ByVal ClockTick As Long) Handles Comm.DataAvaliable
        Try
            ' During a network search, a raw string with "FF0E" at characters 4 to 7 counts as a
            ' neighbor report, and the node id is read from characters 20 to 23. And does not
            ' short-circuit, so Substring(4, 4) runs even when no search is active. A string
            ' shorter than 8 characters then goes to the catch and reaches no handler.
            If (NetworkSearch = True) And _
                (ASCII_STR.Substring(4, 4) = "FF0E") AndAlso _
                Not NetworkNodes.Contains(ASCII_STR.Substring(20, 4)) Then

                ' Each new id joins the list and also moves the search to the next list entry. The
                ' list grows while it is walked, so nodes found this way are queried in turn. An
                ' id already listed falls to the Else branch, and the search only moves on when
                ' the 5 second timeout fires.
                NetworkNodes.Add(ASCII_STR.Substring(20, 4))

                FindNextNodes()

            Else
                ' Every handler whose flag is set sees the same response, in the order below, so
                ' each one must filter on OpRef or PayloadCmd. An exception thrown by one handler
                ' skips the handlers after it for this response.
                Dim resp As New ProtocolPackets.Response
                'Test to see if the ascii str is a valid response.
                If resp.IsResponse(ASCII_STR) Then
                    'If the str is valid, parse the response
                    resp.ParseASCIIString(ASCII_STR)
                    If InitializingNode = True Then
                        InitializeNodeCont(resp)
                    End If
                    'If we are finding an ID do something
                    If ConfiguringHost = True Then
                        ConfigureHostCont(resp)
                    End If
                    If ConfigureBridge = True Then
                        SetAsBridgeCont(resp)
                    End If

                    If Binding = True Then
                        BindingCont(resp)
                    End If

                    If GeneralIO Then
                        IOCont(resp)
                    End If

                    If ReadingIO Then
                        ReadIOCont(resp)
                    End If

                    If DutyCycleBaseStation Then
                        ConfigureBaseStationSleepCycleCont(resp)
                    End If

                    If DutyCycleFieldNode Then
                        ConfigureFieldNodeSleepCycleCont(resp)
                    End If

                    If EdgeDetect Then
                        EdgeDetectCont(resp)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Parse errors and handler exceptions all end here. The message does not name the
            ' operation, and this catch invokes no callback.
            MessageBox.Show("Error in response.")
        End Try
    End Sub
#End Region
#Region "Neighborhood Searching"
#Region "Polling methods"
    ''' <summary>
    ''' Sends a instruction packet to the base station and repeats the instruction to all units on the network.
    ''' </summary>
    ''' <param name="Inst"></param>
    ''' <remarks>
    ''' The active response handler shall deal with reponses from the node being polled by the base.
    ''' </remarks>
    Public Sub StartPolling(ByVal PollingType As PollingTypes, ByVal Inst As ProtocolPackets.Instruction, _
                                 ByVal PollNodeId As String, ByVal TimeOut As Integer, ByVal callback As MacroCallback)
        ' Only one poll runs at a time. A second StartPolling throws and leaves the running poll
        ' as it is.
        If Not IsPolling Then
            CurrentPollType = PollingType
            PollingCallback = callback
            PollingInst = Inst.Copy()
            SendToAllNodesCount = 0
            '-----------------------------------------------------------------------
            'This code sets the pollnode for the polling.
            '-----------------------------------------------------------------------
            Select Case PollingType
                Case PollingTypes.PollAllUnits
                    If NetworkNodes.Count > 0 Then
                        PollingInst.ToNode = NetworkNodes(0)
                    Else
                        ' The client callback reports failure before the exception is thrown, so
                        ' the caller sees both.
                        PollingCallback.Invoke("Polling", False)
                        Throw New Exception("The base station does not have a node list to poll.")
                    End If
                Case PollingTypes.PollSingleUnit
                    PollingInst.ToNode = PollNodeId
                Case PollingTypes.SendtoAll
                    If NetworkNodes.Count > 0 Then
                        PollingInst.ToNode = NetworkNodes(0)
                    Else
                        PollingCallback.Invoke("Polling", False)
                        Throw New Exception("The base station does not have a node list to poll.")
                    End If
            End Select
            Comm.SendMessage(PollingInst.GetASCIIStr)
            IsPolling = True
            PollingTimeOutTimer.Interval = TimeOut
            PollingTimeOutTimer.Enabled = True
        Else
            Throw New Exception("Polling already in progress")
        End If
    End Sub
    ''' <summary>
    ''' This call allows the client to stop the poll command.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StopPolling()
        ' Nothing is sent and the timer keeps running. The pending timeout finishes the poll
        ' through PollingCont.
        IsPolling = False
    End Sub
    ''' <summary>
    ''' This function is used to continue to poll a node in the poll list.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PollingCont()
        ' Polling advances only from the timeout handler. Replies from polled nodes do not step
        ' the list, so each node gets one instruction per TimeOut interval.
        If IsPolling Then

            Select Case CurrentPollType
                Case PollingTypes.PollAllUnits
                    ' PollAllUnits wraps to index 0 and cycles until StopPolling. Example: with 3
                    ' listed nodes the targets go 0, 1, 2, 0, 1 and so on.
                    SendToAllNodesCount = SendToAllNodesCount + 1
                    If SendToAllNodesCount >= NetworkNodes.Count Then
                        SendToAllNodesCount = 0
                    End If
                    PollingInst.ToNode = NetworkNodes(SendToAllNodesCount)
                    Comm.SendMessage(PollingInst.GetASCIIStr)
                    PollingTimeOutTimer.Enabled = True
                Case PollingTypes.PollSingleUnit
                    Comm.SendMessage(PollingInst.GetASCIIStr)
                    PollingTimeOutTimer.Enabled = True
                Case PollingTypes.SendtoAll
                    ' SendtoAll makes one pass. Example: with 4 nodes and a TimeOut of 1000, nodes
                    ' 1 to 3 are sent at about 1, 2 and 3 seconds, and success is reported at
                    ' about 4 seconds.
                    SendToAllNodesCount = SendToAllNodesCount + 1
                    If SendToAllNodesCount >= NetworkNodes.Count Then
                        IsPolling = False
                        PollingCallback.Invoke("Polling", True)
                    Else
                        PollingInst.ToNode = NetworkNodes(SendToAllNodesCount)
                        Comm.SendMessage(PollingInst.GetASCIIStr)
                        PollingTimeOutTimer.Enabled = True
                    End If
            End Select
        Else
            ' After StopPolling, the next timeout reports success, so a stop is acknowledged up to
            ' one TimeOut interval later.
            PollingCallback.Invoke("Polling", True)
        End If
    End Sub
    ''' <summary>
    ''' This event is triggered when a time out occurs.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PollingTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles PollingTimeOutTimer.Elapsed
        ' System.Timers.Timer repeats by default, so each timeout handler disables its timer first
        ' to fire once per wait. Elapsed runs on a thread-pool thread, so callbacks raised here
        ' can overlap with the DataAvaliable handler.
        PollingTimeOutTimer.Enabled = False
        PollingCont()
    End Sub
#End Region
    ''' <summary>
    ''' This function is used to find all the nodes and neigbors that the
    ''' Base station has detected.
    ''' </summary>
    ''' <remarks>
    ''' This function will send a find neighbors instruction to all nodes in the network.
    ''' A node is determined to be part of the network when the base station has bound a new node
    ''' to the network.
    ''' </remarks>
    Public Sub FindAllNodes(ByVal Callback As MacroCallback)
        Try
            ' A call made while a search runs does nothing, and its callback is never invoked.
            If Me.NetworkSearch = False Then
                ' The list is rebuilt with this station's own id first. CurrentNode starts at -1,
                ' so the first FindNextNodes call queries index 0. Nodes bound earlier return to
                ' the list only if some node reports them.
                NetworkSearchCallback = Callback
                'clear the list
                NetworkNodes.Clear()
                'Set the current node to the base station
                CurrentNode = -1
                'Store the network nodes in the list
                NetworkNodes.Add(Me.NodeId.ToString)
                'Create the instruction variable array
                NeighborHoodInst = New Instruction
                NeighborHoodInst.OpCode = Op_Codes.CMD_GET
                NeighborHoodInst.OpRef = 0
                NeighborHoodInst.Payload = ""
                NeighborHoodInst.PayloadCmd = Parameters_Attributes.ATTR_NHOOD
                NeighborHoodInst.ToNode = ""
                NetworkSearch = True
                'Start the network search
                FindNextNodes()

            End If
        Catch modexception As System.Exception
            System.Windows.Forms.MessageBox.Show(modexception.Message)
        End Try
    End Sub
    ''' <summary>
    ''' This funtion is used to keep track of what node has been polled.
    ''' Once the base station can not find any more neighbors on the network,
    ''' it will call back and tell the cleint that the search is complete.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FindNextNodes()
        ' Stopping the timer on entry lets a reply cancel the pending timeout of the node it
        ' answers, so the two do not both advance CurrentNode.
        NetworkSearchTimeOutTimer.Enabled = False
        Try
            If NetworkSearch = True Then
                'Indicate the next Node to process.
                CurrentNode = CurrentNode + 1
                ' The search ends once every listed node, including those added during the search,
                ' has been queried and has replied or timed out. Each node gets up to 5 seconds.
                If CurrentNode < NetworkNodes.Count Then
                    NeighborHoodInst.ToNode = NetworkNodes(CurrentNode)
                    ' OpRef goes up by one per query, so each query carries its own reference.
                    NeighborHoodInst.OpRef += 1
                    Comm.SendMessage(NeighborHoodInst.GetASCIIStr)
                    NetworkSearchTimeOutTimer.Interval = 5000
                    NetworkSearchTimeOutTimer.Enabled = True
                Else
                    NetworkSearch = False
                    NetworkSearchCallback.Invoke("Network Search", True)
                End If
            End If
        Catch modexception As System.Exception
            MessageBox.Show(modexception.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This function is called when a node does not respond to the instruction sent to find all nodes on the network.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NetworkSearchTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles NetworkSearchTimeOutTimer.Elapsed
        NetworkSearchTimeOutTimer.Enabled = False
        Try
            FindNextNodes()
        Catch modexception As Exception

        End Try
    End Sub
#End Region
#Region "Initialize Node"
    ''' <summary>
    ''' Flag, callback and timer of the node initialization macro.
    ''' </summary>
    Private InitializingNode As Boolean
    Private InitializeNodeCallback As MacroCallback
    Protected WithEvents InitializeNodeTimeOutTimer As New System.Timers.Timer
    ''' <summary>
    ''' Resets the state machines and asks the node on the port (0000) for its locale. The reply sets
    ''' NodeId and ESN and calls back "Initialize Node" True; no reply within 5 seconds calls back False.
    ''' </summary>
    Public Sub InitializeNode(ByVal Callback As MacroCallback)
        ResetAllMembers()
        InitializeNodeCallback = Callback
        MacroInst.OpRef = "81"
        MacroInst.OpCode = Op_Codes.CMD_LOCALE
        MacroInst.PayloadCmd = Parameters_Attributes.NONE
        MacroInst.Payload = ""
        MacroInst.ToNode = "0000"
        InitializingNode = True
        InitializeNodeTimeOutTimer.Interval = 5000
        InitializeNodeTimeOutTimer.Enabled = True
        Comm.SendMessage(MacroInst.GetASCIIStr)
    End Sub
    Private Sub InitializeNodeCont(ByVal resp As ProtocolPackets.Response)
        Try
            If resp.OpCode = Op_Codes.CMD_LOCALE Then
                InitializeNodeTimeOutTimer.Enabled = False
                InitializingNode = False
                NodeId = resp.FrmNode
                ESN = resp.Payload.Substring(0, 8)
                InitializeNodeCallback.Invoke("Initialize Node", True)
            End If
        Catch modexception As Exception
            InitializeNodeTimeOutTimer.Enabled = False
            InitializingNode = False
            InitializeNodeCallback.Invoke("Initialize Node", False)
        End Try
    End Sub
    Private Sub InitializeNodeTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles InitializeNodeTimeOutTimer.Elapsed
        InitializeNodeTimeOutTimer.Enabled = False
        If InitializingNode Then
            InitializingNode = False
            InitializeNodeCallback.Invoke("Initialize Node", False)
        End If
    End Sub
#End Region
#Region "Configure Master"
    ''' <summary>
    ''' This function is used the create the sequence of commands that
    ''' shall be sent to configure the host.
    ''' </summary>
    ''' <param name="resp"></param>
    ''' <remarks></remarks>
    Private Sub ConfigureHostCont(ByVal resp As ProtocolPackets.Response)
        Try
            'Stop the timer
            MasterTimeOutTimer.Enabled = False

            ' Steps are chained by OpRef "90" to "97", and each reply selects the next
            ' instruction. MacroInst is shared by the binding, duty cycle, pin and edge detect
            ' macros, so starting one of them during host setup changes what is sent from here.
            If resp.OpRef = "90" And resp.OpCode = Op_Codes.CMD_LOCALE Then
                'Store the node id
                NodeId = resp.FrmNode
                ' ESN is the first 8 characters of the status payload. A shorter payload throws,
                ' and the catch reports failure.
                ESN = resp.Payload.Substring(0, 8)
                'Continue the configuration.
                MacroInst.OpRef = "91"
                MacroInst.OpCode = Op_Codes.CMD_SET
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_NID
                MacroInst.Payload = mnetid
                MacroInst.ToNode = m_nodeId
            ElseIf resp.OpRef = "91" And resp.PayloadCmd = Parameters_Attributes.PAR_NID Then
                MacroInst.OpRef = "92"
                MacroInst.OpCode = Op_Codes.CMD_SET
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_LH
                MacroInst.Payload = mLH
                MacroInst.ToNode = m_nodeId
            ElseIf resp.OpRef = "92" And resp.PayloadCmd = Parameters_Attributes.PAR_LH Then
                MacroInst.OpRef = "93"
                MacroInst.OpCode = Op_Codes.CMD_SET
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_CON
                MacroInst.Payload = mParCon
                MacroInst.ToNode = m_nodeId
            ElseIf resp.OpRef = "93" And resp.PayloadCmd = Parameters_Attributes.PAR_CON Then
                MacroInst.OpRef = "94"
                MacroInst.OpCode = Op_Codes.CMD_SET
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_ENCR_M
                MacroInst.Payload = mEncr_M
                MacroInst.ToNode = m_nodeId
            ElseIf resp.OpRef = "94" Then
                MacroInst.OpRef = "95"
                MacroInst.OpCode = Op_Codes.CMD_SET
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_ENCR_K
                MacroInst.Payload = mEncr_K
                MacroInst.ToNode = m_nodeId
            ElseIf resp.OpRef = "95" Then
                MacroInst.OpRef = "96"
                MacroInst.OpCode = Op_Codes.CMD_SET
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_BEAC
                MacroInst.Payload = mBeacFreq
                MacroInst.ToNode = m_nodeId

            ElseIf resp.OpRef = "96" And resp.PayloadCmd = Parameters_Attributes.PAR_BEAC Then
                MacroInst.OpRef = "97"
                MacroInst.OpCode = Op_Codes.CMD_MASTER
                ' Step "97" is a COMMAND_REQUEST to node "0000" with an empty payload. Its echo
                ' finishes the host setup.
                MacroInst.ToNode = "0000"
                MacroInst.PayloadCmd = Parameters_Attributes.NONE
                MacroInst.Payload = ""
            ElseIf resp.OpRef = "97" And resp.OpCode = Op_Codes.CMD_MASTER Then
                ConfiguringHost = False
                MasterCallBack.Invoke("Configure Host", True)
            End If
            ' A response that matches no step above leaves MacroInst unchanged. While
            ' ConfiguringHost is true, the current step is then sent again and the timeout
            ' restarts.
            If ConfiguringHost = True Then
                MasterTimeOutTimer.Enabled = True
                Comm.SendMessage(MacroInst.GetASCIIStr)
            End If
        Catch modexception As Exception
            'Base station setup failed.
            MasterTimeOutTimer.Enabled = False
            ConfiguringHost = False
            MasterCallBack.Invoke("Configure Master", False)
        End Try
    End Sub
    ''' <summary>
    ''' This event is called if the access point does not respond to the configure instructions.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MasterTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles MasterTimeOutTimer.Elapsed
        'Stop the timer on timeout.
        MasterTimeOutTimer.Enabled = False
        If ConfiguringHost Then
            ConfiguringHost = False
            'Call back the client of a failure
            MasterCallBack.Invoke("Configure Master", False)
        End If
    End Sub
    ''' <summary>
    ''' This function is called to change the base stations on network id and card id.
    ''' </summary>
    ''' <param name="NetworkId"></param>
    ''' <param name="NewNodeId"></param>
    ''' <param name="ConnectivityData"></param>
    ''' <param name="EncryptionMode"></param>
    ''' <param name="EncryptionKey"></param>
    ''' <param name="CallBack"></param>
    ''' <remarks></remarks>
    Public Sub ConfigureMaster(ByVal NetworkId As String, ByVal NewNodeId As String, ByVal ConnectivityData As String, _
                               ByVal EncryptionMode As String, ByVal EncryptionKey As String, ByVal BeacFreq As String, ByVal Callback As MacroCallback)
        Try
            'Store the callback and node id
            MasterCallBack = Callback
            'Set the time out time
            MasterTimeOutTimer.Interval = 5000
            'Create the instruction variable to be sent
            ConfiguringHost = True
            mnetid = NetworkId
            mLH = NewNodeId
            mParCon = ConnectivityData
            mEncr_M = EncryptionMode
            mEncr_K = EncryptionKey
            mBeacFreq = BeacFreq
            ' ConfigureMaster does not check ConfiguringHost, so a second call restarts the
            ' sequence at "90" with the new values.
            MacroInst.OpRef = "90"
            MacroInst.OpCode = Op_Codes.CMD_LOCALE
            MacroInst.PayloadCmd = Parameters_Attributes.NONE
            MacroInst.Payload = ""
            MacroInst.ToNode = "0000"
            'Start the configuration process
            MasterTimeOutTimer.Enabled = True
            'Send the instruction to the access point.
            Comm.SendMessage(MacroInst.GetASCIIStr)
        Catch ex As Exception
            ' Any failure while starting is replaced by this message. If SendMessage threw,
            ' ConfiguringHost is already true and the timer is running, so the client also gets a
            ' failure callback when the timer elapses.
            Throw New Exception("Invlaid data type")
        End Try
    End Sub
#End Region
#Region "Binding Functions"
    ''' <summary>
    ''' This function timesout the response when a new node is being
    ''' bound to the base station.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BindingTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles BindingTimeOutTimer.Elapsed
        Try
            BindingTimeOutTimer.Enabled = False
            If Binding = True Then
                Binding = False
                BindingCallback.Invoke("Binding", False)
            End If
        Catch
            MasterTimeOutTimer.Enabled = False
            Binding = False
            MessageBox.Show("Error2 binding node.")

        End Try
    End Sub
    ''' <summary>
    ''' This function binds a new node to the network and allows it
    ''' to retreive there network ID and join the new network.
    ''' </summary>
    ''' <param name="NeighborId"></param>
    ''' <param name="ESN"></param>
    ''' <param name="NewNodeId"></param>
    ''' <remarks></remarks>
    Public Sub BindNode(ByVal NeighborId As String, ByVal ESN As String, ByVal NewNodeId As String, _
                        ByVal CallBack As MacroCallback)
        'Assemble the instruction to send to the base station to bind a new node.
        MacroInst.OpRef = "B1"
        MacroInst.OpCode = Op_Codes.CMD_BIND
        MacroInst.ToNode = NeighborId
        MacroInst.PayloadCmd = Parameters_Attributes.NONE
        'Store the id of the new node to bind.
        BindingNodeID = NewNodeId
        ' The payload is the ESN, the new id and "01" joined with no separators. Example: ESN
        ' "12345678" and id "0002" give "12345678000201".
        MacroInst.Payload = ESN + NewNodeId + "01"
        Binding = True
        Comm.SendMessage(MacroInst.GetASCIIStr)
        BindingTimeOutTimer.Interval = 5000
        BindingTimeOutTimer.Enabled = True
        BindingCallback = CallBack
    End Sub
    ''' <summary>
    ''' This function is called when a new node is being bound to the network.
    ''' </summary>
    ''' <param name="resp"></param>
    ''' <remarks></remarks>
    Private Sub BindingCont(ByVal resp As ProtocolPackets.Response)
        Try
            ' Only BIND_REQ with OpRef "B1" completes the bind. Other responses while Binding is
            ' set are ignored here.
            If resp.OpCode = Op_Codes.CMD_BIND And resp.OpRef = "B1" Then
                'Stop the timeout timer.
                BindingTimeOutTimer.Enabled = False
                Binding = False
                'Add the Node to the network nodes list.
                NetworkNodes.Add(BindingNodeID)
                'Call back the client to let it know the binding process was successful.
                BindingCallback.Invoke("Binding", True)
            End If
        Catch
            BindingTimeOutTimer.Enabled = False
            Binding = False
            MessageBox.Show("Error1 binding node.")

        End Try
    End Sub
#End Region
#Region "Configure Bridge/Router/Combo"
    ''' <summary>
    ''' This event is called when a time out occurs.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ConfigureTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles ConfigureTimeOutTimer.Elapsed
        ConfigureTimeOutTimer.Enabled = False
        If ConfigureBridge = True Then
            'Set the bridge flag to false, used to determine the current response instruction to send.
            ConfigureBridge = False
            'Installed the job to the callback passed by the user.
            ConfigureBridgeCallBack.Invoke("Configure Bridge", False)
        End If
    End Sub
    ''' <summary>
    ''' This function starts the configuration of a node as a bridge.
    ''' </summary>
    ''' <param name="nodeid"></param>
    ''' <param name="Callback"></param>
    ''' <remarks></remarks>
    Public Sub SetAsBridge(ByVal nodeid As String, ByVal Callback As MacroCallback)
        ' ConfigureBridgeInst is separate from MacroInst, so other macros do not change the bridge
        ' instruction. A call made while a bridge is being configured is ignored without a
        ' callback.
        If Not ConfigureBridge Then
            ConfigureBridgeCallBack = Callback
            ConfigureBridge = True
            ConfigureBridgeInst.ToNode = nodeid
            ConfigureBridgeInst.OpRef = "80"
            ConfigureBridgeInst.OpCode = Op_Codes.CMD_SET
            ConfigureBridgeInst.PayloadCmd = Parameters_Attributes.BRIDGE_ROUTER
            ConfigureBridgeInst.Payload = "00"
            Comm.SendMessage(ConfigureBridgeInst.GetASCIIStr)
            ' Each bridge step waits 1 second, shorter than the 5 seconds used elsewhere.
            ConfigureTimeOutTimer.Interval = 1000
            ConfigureTimeOutTimer.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' This function is called with the responses are given from the instruction sent
    ''' to set the base station as a bridge.
    ''' </summary>
    ''' <param name="Resp"></param>
    ''' <remarks></remarks>
    Private Sub SetAsBridgeCont(ByVal Resp As ProtocolPackets.Response)
        'Stop the timer
        ConfigureTimeOutTimer.Enabled = False
        ' Steps are keyed on the PayloadCmd echoed back, all with OpRef "80": BRIDGE_ROUTER "00",
        ' then ENABLED "01", then SAVE_TO_FLASH "01". Any other PayloadCmd sends nothing.
        Select Case Resp.PayloadCmd
            Case Parameters_Attributes.BRIDGE_ROUTER
                'Configure bridge
                ConfigureBridgeInst.OpRef = "80"
                ConfigureBridgeInst.OpCode = Op_Codes.CMD_SET
                ConfigureBridgeInst.PayloadCmd = Parameters_Attributes.ENABLED
                ConfigureBridgeInst.Payload = "01"
            Case Parameters_Attributes.ENABLED
                'Save to flash.
                ConfigureBridgeInst.OpRef = "80"
                ConfigureBridgeInst.OpCode = Op_Codes.CMD_SET
                ConfigureBridgeInst.PayloadCmd = Parameters_Attributes.SAVE_TO_FLASH
                ConfigureBridgeInst.Payload = "01"
            Case Parameters_Attributes.SAVE_TO_FLASH
                ConfigureBridgeCallBack.Invoke("Configure Bridge", True)
                ConfigureBridge = False
                Exit Sub
            Case Else
                ' Not a bridge step: the step's time-out runs again.
                ConfigureTimeOutTimer.Enabled = True
                Exit Sub
        End Select
        Comm.SendMessage(ConfigureBridgeInst.GetASCIIStr)
        ConfigureTimeOutTimer.Enabled = True
    End Sub
#End Region
#Region "Configure Duty Cycle"
    ''' <summary>
    ''' This event is triggered when a time out occurs while waiting to achnowledge the configure sleep cycle
    ''' response.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DutyCycleNodeTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles DutyCycleTimeOutTimer.Elapsed
        Try

            DutyCycleTimeOutTimer.Enabled = False
            If DutyCycleFieldNode Then
                DutyCycleFieldNode = False
                'The node has lost sync with the base station
                DutyCycleCallback.Invoke("Duty Cycling", False)
            ElseIf DutyCycleBaseStation Then
                DutyCycleBaseStation = False
                DutyCycleCallback.Invoke("Duty Cycling", False)
            End If

        Catch
            DutyCycleTimeOutTimer.Enabled = False
            DutyCycleFieldNode = False
            DutyCycleBaseStation = False
            DutyCycleCallback.Invoke("Duty Cycling", False)
        End Try
    End Sub
    ''' <summary>
    ''' This function is called to set the sleep times for a base station
    ''' and put a field node to sleep.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ConfigureBaseStationSleepCycle(ByVal RestInterval As String, ByRef SyncInterval As String, ByVal Callback As MacroCallback)
        Try
            ' Base and field node sleep setup share MacroInst, the callback and one timer, so
            ' neither starts while the other runs. In this case a busy state shows a message and
            ' makes no callback.
            If DutyCycleFieldNode = False And DutyCycleBaseStation = False Then
                'Set the sync time for the network.
                DutyCycleBaseStationSyncInterval = SyncInterval
                'Set the time that the base station will rest for.
                DutyCycleBaseStationRestInterval = RestInterval
                'THe callback to notifythe client software of a failure or success.
                DutyCycleCallback = Callback
                'Pad the ascii HEx string
                While DutyCycleBaseStationRestInterval.Length < 8
                    ' Zeros are appended on the right. A rest interval "1F" becomes "1F000000" and
                    ' a sync interval "3C" becomes "3C00". Strings that are already long enough
                    ' are sent unchanged.
                    DutyCycleBaseStationRestInterval += "0"
                End While
                While DutyCycleBaseStationSyncInterval.Length < 4
                    DutyCycleBaseStationSyncInterval += "0"
                End While

                'Configure the base stations
                'sleep interval.
                MacroInst.OpCode = Op_Codes.CMD_SET
                ' There are three steps, each addressed to this station's NodeId: STATUS "0000"
                ' with OpRef "A1", then the sync interval, then the rest interval.
                MacroInst.OpRef = "A1"
                'This command is used to ask the base to respond when the node enters the sleep mode.
                MacroInst.Payload = "0000"
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_CYC_CTRL
                MacroInst.ToNode = NodeId
                DutyCycleBaseStation = True
                'Start the time out for responses after sending
                DutyCycleTimeOutTimer.Interval = 5000
                DutyCycleTimeOutTimer.Enabled = True
                Comm.SendMessage(MacroInst.GetASCIIStr)
            Else
                MessageBox.Show("Invlaid Parameters")
            End If

        Catch modexception As System.Exception
            MessageBox.Show(modexception.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' This function is called when the node is sending a response to a new parameter.
    ''' </summary>
    ''' <param name="resp"></param>
    ''' <remarks></remarks>
    Private Sub ConfigureBaseStationSleepCycleCont(ByVal resp As ProtocolPackets.Response)
        'The response contains a reply to the instruction
        'for the power up command received.
        'Check the base stations will enter TXremote,sleep,NoSleep,TX local modes
        Try
            'This is the response from the get status type request
            If resp.PayloadCmd = Parameters_Attributes.PAR_CYC_CTRL And resp.OpRef = "A1" Then

                DutyCycleTimeOutTimer.Enabled = False
                'set the sync interval for the base station
                MacroInst.OpCode = Op_Codes.CMD_SET
                MacroInst.OpRef = "80"
                'This command is used to ask the base to respond when the node enters the sleep mode.
                MacroInst.Payload = DutyCycleBaseStationSyncInterval
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_CYC_M_SYNC
                MacroInst.ToNode = NodeId
                DutyCycleBaseStation = True
                'Start the time out for responses after sending
                DutyCycleTimeOutTimer.Interval = 5000
                DutyCycleTimeOutTimer.Enabled = True
                Comm.SendMessage(MacroInst.GetASCIIStr)
            ElseIf resp.PayloadCmd = Parameters_Attributes.PAR_CYC_M_SYNC Then
                DutyCycleTimeOutTimer.Enabled = False
                'set the rest interval for the base station
                MacroInst.OpCode = Op_Codes.CMD_SET
                MacroInst.OpRef = "80"
                'This command is used to ask the base to respond when the node enters the sleep mode.
                MacroInst.Payload = DutyCycleBaseStationRestInterval
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_CYC_M_REST
                MacroInst.ToNode = NodeId
                DutyCycleTimeOutTimer.Interval = 5000
                DutyCycleTimeOutTimer.Enabled = True
                Comm.SendMessage(MacroInst.GetASCIIStr)
            ElseIf resp.PayloadCmd = Parameters_Attributes.PAR_CYC_M_REST Then
                ' The rest interval reply ends the sequence as a success; other responses leave
                ' it waiting.
                DutyCycleTimeOutTimer.Enabled = False
                DutyCycleBaseStation = False
                DutyCycleCallback.Invoke("Duty Cycling", True)
                Exit Sub

            End If
        Catch modexception As System.Exception
            MessageBox.Show(modexception.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This function is used to setup a field node sleep state.
    ''' </summary>
    ''' <param name="NodeId"></param>
    ''' <param name="SleepInterval"></param>
    ''' <param name="SleepLevel"></param>
    ''' <remarks></remarks>
    Public Sub ConfigureFieldNodeSleepCycle(ByVal NodeId As String, ByVal SleepInterval As String, ByRef SleepLevel As DutyCycleSleepLevels, ByVal Callback As MacroCallback)
        Try
            If DutyCycleFieldNode = False And DutyCycleBaseStation = False Then
                DutyCycleNodeId = NodeId
                DutyCycleFieldnodeSleepInterval = SleepInterval
                DutyCycleFieldnodeSleepLevel = SleepLevel
                DutyCycleCallback = Callback
                'Pad the ascii HEx string
                While DutyCycleFieldnodeSleepInterval.Length < 8
                    DutyCycleFieldnodeSleepInterval += "0"
                End While

                ' The first step is a FIND_NEIGHBOR status read with OpRef "93". Its reply carries
                ' the current status that step "94" rewrites.
                MacroInst.OpCode = Op_Codes.CMD_GET
                MacroInst.OpRef = "93"
                MacroInst.PayloadCmd = Parameters_Attributes.PAR_CYC_CTRL
                MacroInst.Payload = ""
                MacroInst.ToNode = DutyCycleNodeId
                DutyCycleFieldNode = True
                'Start the time out for responses after sending
                DutyCycleTimeOutTimer.Interval = 5000
                DutyCycleTimeOutTimer.Enabled = True
                Comm.SendMessage(MacroInst.GetASCIIStr)
            Else
                ' The sequence already running goes on; only this caller is told.
                Callback.Invoke("Duty Cycling", False)
            End If
        Catch modexception As System.Exception
            DutyCycleFieldNode = False
            DutyCycleCallback.Invoke("Duty Cycling", False)
        End Try

    End Sub
    ''' <summary>
    ''' This function is used to continue setting up a field node sleep state.
    ''' </summary>
    ''' <param name="resp"></param>
    ''' <remarks></remarks>
    Private Sub ConfigureFieldNodeSleepCycleCont(ByVal resp As ProtocolPackets.Response)
        'The response contains a reply to the instruciton
        'for the power up command received.
        Try
            'Check the base stations will enter TXremote,sleep,NoSleep,TX local modes
            If DutyCycleFieldNode = True Then
                'This is the response from the get status type request
                If resp.PayloadCmd = Parameters_Attributes.PAR_CYC_CTRL And resp.OpRef = "93" Then
                    ' Keeps characters 2 and 3 of the node's current status and zeroes the first
                    ' byte. Example: status "0207" becomes "0007".
                    MacroInst.Payload = "00" + resp.Payload.Substring(2, 2)
                    MacroInst.OpCode = Op_Codes.CMD_SET
                    MacroInst.OpRef = "94"
                    MacroInst.PayloadCmd = Parameters_Attributes.PAR_CYC_CTRL
                    MacroInst.ToNode = DutyCycleNodeId
                    ' The interval is not set here. It is still the 5000 set when the sequence
                    ' started.
                    DutyCycleTimeOutTimer.Enabled = True
                    Comm.SendMessage(MacroInst.GetASCIIStr)
                ElseIf resp.PayloadCmd = Parameters_Attributes.PAR_CYC_CTRL And resp.OpRef = "94" Then

                    DutyCycleTimeOutTimer.Enabled = False
                    'This command is used to ask the base to respond when the node enters the sleep mode.
                    MacroInst.OpCode = Op_Codes.CMD_SET
                    MacroInst.OpRef = "95"
                    MacroInst.Payload = DutyCycleFieldnodeSleepInterval
                    MacroInst.PayloadCmd = Parameters_Attributes.PAR_CYC_SLEEP
                    MacroInst.ToNode = DutyCycleNodeId
                    DutyCycleTimeOutTimer.Enabled = True
                    Comm.SendMessage(MacroInst.GetASCIIStr)

                ElseIf resp.PayloadCmd = Parameters_Attributes.PAR_CYC_SLEEP Then
                    'This command is used to ask the node to ignore the base station when the node wakes form sleep.
                    DutyCycleTimeOutTimer.Enabled = False
                    MacroInst.OpCode = Op_Codes.CMD_SET
                    MacroInst.OpRef = "96"
                    MacroInst.PayloadCmd = Parameters_Attributes.PAR_CYC_CTRL
                    MacroInst.ToNode = DutyCycleNodeId
                    ' The level payload is "01" followed by the level minus one. DeepSleep 1 gives
                    ' "0100" and TransmitOnly 4 gives "0103". A level outside 1 to 4 leaves
                    ' Payload holding the sleep interval from the previous step.
                    If DutyCycleFieldnodeSleepLevel = DutyCycleSleepLevels.DeepSleep Then
                        MacroInst.Payload = "0100"
                    ElseIf DutyCycleFieldnodeSleepLevel = DutyCycleSleepLevels.LightSleep Then
                        MacroInst.Payload = "0101"
                    ElseIf DutyCycleFieldnodeSleepLevel = DutyCycleSleepLevels.NoSleep Then
                        MacroInst.Payload = "0102"
                    ElseIf DutyCycleFieldnodeSleepLevel = DutyCycleSleepLevels.TransmitOnly Then
                        MacroInst.Payload = "0103"
                    End If
                    'Start the time out for responses after sending
                    DutyCycleTimeOutTimer.Interval = 5000
                    DutyCycleTimeOutTimer.Enabled = True
                    Comm.SendMessage(MacroInst.GetASCIIStr)
                ElseIf resp.OpRef = "96" Then
                    DutyCycleTimeOutTimer.Enabled = False
                    DutyCycleFieldNode = False
                    DutyCycleCallback.Invoke("Duty Cycling", True)
                End If
            End If
        Catch ex As Exception
            ' This exception propagates to NewBaseStationResponse, which shows its message box and
            ' skips the edge detect handler for this response.
            Throw New Exception("An error has occured while trying to set the parameters for field node sleep mode.")

        End Try
    End Sub

    ''' <summary>
    ''' Sends without setting OpRef, a flag or a timer. The request reuses the OpRef of the last
    ''' macro, so its reply can be taken by any active handler that matches it. "0200" starts the
    ''' cycle, and StopSleepCycle sends "0000".
    ''' </summary>
    Public Sub StartSleepCycle()
        MacroInst.OpCode = Op_Codes.CMD_SET
        MacroInst.PayloadCmd = Parameters_Attributes.PAR_CYC_CTRL
        MacroInst.Payload = "0200"
        MacroInst.ToNode = NodeId
        Comm.SendMessage(MacroInst.GetASCIIStr)
    End Sub

    Public Sub StopSleepCycle()
        MacroInst.OpCode = Op_Codes.CMD_SET
        MacroInst.PayloadCmd = Parameters_Attributes.PAR_CYC_CTRL
        MacroInst.Payload = "0000"
        MacroInst.ToNode = NodeId
        Comm.SendMessage(MacroInst.GetASCIIStr)

    End Sub
#End Region
#Region "Base Station-Pin Setup"
    Public Sub ConfigureIO(ByVal NodeId As String, ByVal Pin As Byte, ByVal AnaOrDig As String, ByVal HighorLow As String, ByVal InorOut As String, ByVal Callback As MacroCallback)
        Try
            ' A call made while a pin write waits is ignored without a callback.
            If Not GeneralIO Then
                GeneralIOCallback = Callback
                ' Comparisons are exact and case-sensitive. A value other than "dig" or "ana",
                ' "in" or "out", or "high" or "low" sends nothing and leaves GeneralIO false, so
                ' no callback follows.
                If AnaOrDig = "dig" Then
                    If InorOut = "out" Then
                        If HighorLow = "high" Then
                            MacroInst.OpCode = Op_Codes.CMD_IO
                            MacroInst.ToNode = NodeId
                            MacroInst.OpRef = "90"
                            MacroInst.PayloadCmd = IO_SubCommands.IO_WRITE
                            ' The payload is the pin in two decimal digits and a mode code: "01"
                            ' output high, "00" output low, "02" input, "04" analog, then "00".
                            ' Example: pin 3 output high gives "030100", and pin 12 "120100".
                            MacroInst.Payload = Format(Pin, "00") & "0100"
                            GeneralIO = True
                            Comm.SendMessage(MacroInst.GetASCIIStr)
                            GeneralIOTimeOutTimer.Interval = 5000
                            GeneralIOTimeOutTimer.Enabled = True
                        End If
                        If HighorLow = "low" Then
                            MacroInst.OpCode = Op_Codes.CMD_IO
                            MacroInst.ToNode = NodeId
                            MacroInst.OpRef = "90"
                            MacroInst.PayloadCmd = IO_SubCommands.IO_WRITE
                            MacroInst.Payload = Format(Pin, "00") & "0000"
                            GeneralIO = True
                            Comm.SendMessage(MacroInst.GetASCIIStr)
                            GeneralIOTimeOutTimer.Interval = 5000
                            GeneralIOTimeOutTimer.Enabled = True
                        End If
                    End If
                    If InorOut = "in" Then
                        MacroInst.OpCode = Op_Codes.CMD_IO
                        MacroInst.ToNode = NodeId
                        MacroInst.OpRef = "90"
                        MacroInst.PayloadCmd = IO_SubCommands.IO_WRITE
                        MacroInst.Payload = Format(Pin, "00") & "0200"
                        GeneralIO = True
                        Comm.SendMessage(MacroInst.GetASCIIStr)
                        GeneralIOTimeOutTimer.Interval = 5000
                        GeneralIOTimeOutTimer.Enabled = True
                    End If
                End If
                If AnaOrDig = "ana" Then
                    MacroInst.OpCode = Op_Codes.CMD_IO
                    MacroInst.ToNode = NodeId
                    MacroInst.OpRef = "90"
                    MacroInst.PayloadCmd = IO_SubCommands.IO_WRITE
                    MacroInst.Payload = Format(Pin, "00") & "0400"
                    GeneralIO = True
                    Comm.SendMessage(MacroInst.GetASCIIStr)
                    GeneralIOTimeOutTimer.Interval = 5000
                    GeneralIOTimeOutTimer.Enabled = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Error setting a pin value.")
        End Try
    End Sub

    Public Sub IOCont(ByVal resp As ProtocolPackets.Response)
        If GeneralIO Then
            ' Only OpRef "90" completes the write and stops the shared IO timer.
            If resp.OpRef = "90" Then
                GeneralIOTimeOutTimer.Enabled = False
                GeneralIOCallback.Invoke("General IO", True)
                GeneralIO = False
            End If
        End If
    End Sub

    Public Sub ReadIO(ByVal NodeID As String, ByVal Pin As String, ByVal AnaOrDig As String, ByVal Callback As IOReadCallback)
        If Not ReadingIO Then
            ReadIOCallback = Callback
            If AnaOrDig = "ana" Then
                MacroInst.OpCode = Op_Codes.CMD_IO
                MacroInst.ToNode = NodeID
                MacroInst.OpRef = "87"
                MacroInst.PayloadCmd = IO_SubCommands.IO_ADC
                ' The first character selects the read, "2" for analog and "0" for digital. It is
                ' followed by the pin string and "0000".
                MacroInst.Payload = "2" + Pin + "0000"
                ReadingIO = True
                Comm.SendMessage(MacroInst.GetASCIIStr)
                ' Reads wait 2 seconds on the same timer as pin writes. A reply to either one
                ' stops the wait for both, and a timeout fails both.
                GeneralIOTimeOutTimer.Interval = 2000
                GeneralIOTimeOutTimer.Enabled = True
            Else
                MacroInst.OpCode = Op_Codes.CMD_IO
                MacroInst.ToNode = NodeID
                MacroInst.OpRef = "87"
                MacroInst.PayloadCmd = Parameters_Attributes.NONE
                MacroInst.Payload = "0" + Pin + "0000"
                ReadingIO = True
                Comm.SendMessage(MacroInst.GetASCIIStr)
                GeneralIOTimeOutTimer.Interval = 2000
                GeneralIOTimeOutTimer.Enabled = True
            End If
        End If
    End Sub

    Public Sub ReadIOCont(ByVal resp As ProtocolPackets.Response)
        If resp.OpCode = Op_Codes.CMD_IO And resp.OpRef = "87" Then
            GeneralIOTimeOutTimer.Enabled = False
            ReadingIO = False
            ' A first character that is not numeric makes CDbl throw, which ends in the message
            ' box of NewBaseStationResponse.
            If CDbl(resp.Payload.Substring(0, 1)) = 0 Then
                ReadIOCallback.Invoke(resp.FrmNode, resp.Payload.Substring(1, 2), "dig", True, resp.Payload.Substring(2, 2))
            Else
                ' The analog value is the byte at characters 4 and 5 placed before the byte at
                ' characters 2 and 3. Example: payload "203412" yields "1234".
                ReadIOCallback.Invoke(resp.FrmNode, resp.Payload.Substring(1, 2), "ana", True, resp.Payload.Substring(4, 2) + resp.Payload.Substring(2, 2))
            End If
        End If
    End Sub

    Private Sub GeneralIOTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles GeneralIOTimeOutTimer.Elapsed
        GeneralIOTimeOutTimer.Enabled = False
        If GeneralIO Then
            GeneralIO = False
            GeneralIOCallback.Invoke("General IO", False)
        End If
        If ReadingIO Then
            ReadingIO = False
            ' The integer arguments convert to the string "0". On timeout, NodeID, Pin and value
            ' therefore arrive as "0", and Pass is False.
            ReadIOCallback.Invoke(0, 0, "   ", False, 0)
        End If
    End Sub
#End Region
#Region "Configure pulse counting"
    Public Sub ConfigurePulseCounting(ByVal nodeid As String)

    End Sub
#End Region
#Region "Configure Node"
    Private Sub ConfigureNode(ByVal nodeid As String, ByVal NodeType As FieldNodeType, ByVal Callback As MacroCallback)
        If ConfigureFieldNode = False Then
            'Set the current task info.
            ConfigureFieldNodeId = nodeid
            ConfigureFieldNodeType = NodeType
            ConfigureFieldNodeCallback = Callback
            'Start the time out while waiting for responses.
            ConfigureFieldNodeTimeOutTimer.Enabled = True
            Select Case NodeType
                Case FieldNodeType.Bridge

                Case FieldNodeType.Router

                Case FieldNodeType.Combo

            End Select

        End If
    End Sub

    Private Sub ConfigureNodeCont(ByVal resp As ProtocolPackets.Response)
        'Stop the timer
        ConfigureFieldNodeTimeOutTimer.Enabled = False
        If ConfigureFieldNode Then
            Select Case ConfigureFieldNodeType
                Case FieldNodeType.Bridge

                Case FieldNodeType.Router

                Case FieldNodeType.Combo

            End Select
        End If
    End Sub

    Private Sub ConfigureNodeTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles ConfigureFieldNodeTimeOutTimer.Elapsed
        NetworkSearchTimeOutTimer.Enabled = False
        If ConfigureFieldNode Then
            'Call back to the client software
            ConfigureFieldNodeCallback.Invoke("ConfigureNode", False)
        End If
    End Sub


#End Region
#Region "Edge Detect"
    ''' <summary>
    '''     This sub is used to turn on edge routine for a specific
    '''     Base station, input pin
    ''' </summary>
    ''' <param name="NodeId"></param>
    ''' <param name="callback"></param>
    ''' <remarks></remarks>
    Public Sub StartEdgeDetect(ByVal Edge As RisingFalling, ByVal NodeId As String, ByVal callback As MacroCallback)
        Try

            If EdgeDetect = False Then
                EdgeDetectCallback = callback
                'Send Edge Detect 'On' command.
                If Edge = RisingFalling.RisingEdge Then
                    ' Any Edge value other than RisingEdge, including undefined byte values, sends
                    ' the falling payload "000000".
                    MacroInst.OpCode = Op_Codes.CMD_IO
                    MacroInst.OpRef = "A5"
                    MacroInst.Payload = "010000"
                    MacroInst.PayloadCmd = IO_SubCommands.IO_NOT_START
                    MacroInst.ToNode = NodeId
                    Comm.SendMessage(MacroInst.GetASCIIStr)
                Else
                    MacroInst.OpCode = Op_Codes.CMD_IO
                    MacroInst.OpRef = "A5"
                    MacroInst.Payload = "000000"
                    MacroInst.PayloadCmd = IO_SubCommands.IO_NOT_START
                    MacroInst.ToNode = NodeId
                    Comm.SendMessage(MacroInst.GetASCIIStr)

                End If
                ' The flag is set only after a send that did not throw. If SendMessage throws, the
                ' catch clears the flag and wraps the error as the inner exception.
                EdgeDetect = True
                EdgeDetectTimeOutTimer.Interval = 5000
                EdgeDetectTimeOutTimer.Enabled = True
            End If
        Catch ex As Exception
            EdgeDetect = False
            EdgeDetectTimeOutTimer.Enabled = False
            Throw New Exception("Error: Configuring edge detect.", ex)
        End Try
    End Sub
    ''' <summary>
    '''     This sub is used to turn off edge routine for a specific
    '''     Base station, input pin
    ''' </summary>
    ''' <param name="NodeId"></param>
    ''' <param name="callback"></param>
    ''' <remarks></remarks>
    Public Sub StopEdgeDetect(ByVal NodeId As String, ByVal callback As MacroCallback)
        Try
            If EdgeDetect = False Then
                EdgeDetectCallback = callback
                MacroInst.OpCode = Op_Codes.CMD_IO
                MacroInst.OpRef = "A5"
                MacroInst.Payload = "000001"
                MacroInst.PayloadCmd = IO_SubCommands.IO_STOP
                MacroInst.ToNode = NodeId
                Comm.SendMessage(MacroInst.GetASCIIStr)
                EdgeDetect = True
                EdgeDetectTimeOutTimer.Interval = 5000
                EdgeDetectTimeOutTimer.Enabled = True
            End If


        Catch
            EdgeDetect = False
            EdgeDetectTimeOutTimer.Enabled = False
            Throw New Exception("Error: Invalid parameter.")
        End Try
    End Sub

    Private Sub EdgeDetectTimeOut(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles EdgeDetectTimeOutTimer.Elapsed
        EdgeDetectTimeOutTimer.Enabled = False
        If EdgeDetect = True Then
            EdgeDetect = False
            EdgeDetectCallback.Invoke("Edge Detect", False)
        End If
    End Sub

    Private Sub EdgeDetectCont(ByVal resp As ProtocolPackets.Response)

        ' Start and stop both use OpRef "A5" with EDGE_DETECT_REQ, so the same reply completes
        ' either one.
        If (resp.OpRef = "A5") And (resp.OpCode = Op_Codes.CMD_IO) Then
            EdgeDetectTimeOutTimer.Enabled = False
            EdgeDetect = False
            EdgeDetectCallback.Invoke("Edge Detect", True)
        End If
    End Sub
#End Region
End Class
