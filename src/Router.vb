Public Class Router
    Public NodeID As Integer                'Node Address
    Public nodesize As Integer            'This is the physical size of the node on the graphics schematic
    Private nodeLocation As Point                'This is where the node is physically located on schematic
    Public Connection0 As Integer = 0, Connection1 As Integer = 0, Connection2 As Integer = 0, Connection3 As Integer = 0
    Public linkID_array As Integer()
    Private linkLatency As Integer = 0
    Public buffersize As Integer

    Public buffertype As Integer
    Public numBuffers As Integer
    Public bufferCount As Integer = 0
    ''' <summary>
    ''' There is one empty slot until initBuffers sizes and fills the array.
    ''' </summary>
    Public buffer As buffer() = New buffer(0) {}
    Public flowControlType As Integer

    Public table As routerTable
    Public credit_Registers As credit_register() = New credit_register(0) {}
    Public numcreditRegisters As Integer = 0
    Public creditbasedON As Boolean

    Public pipelinestage As Flit() = New Flit(0) {}
    Public numPipelineStages As Integer
    Public pipelineType As Integer


    ''' <summary>
    ''' It starts with one slot so the first ReDim Preserve in addLink keeps its size.
    ''' </summary>
    Public link_Statuses As linkStatus() = New linkStatus(0) {}

    Private SendingLink As linkStatus
    Public flit_color_array As SolidBrush() = New SolidBrush(0) {}
    Private mtoolTip As ToolTip

    Private debugNode As debug


    Private latencySET As Boolean = False  'is this flit still in the latency portion of stage 4 (Switch)
    Public resourceAvailable As Boolean = True 'credit is available for a flit to be sent
    Private nextBufferToPipeline As Integer = 0  'buffer id of the next flit to be sent into the pipeline
    Private linkIndex As Integer = 0  'the next available slot to add a new link
    Private _tooltiptext As String = "HERE"
    Public Sub New(id As Integer, buffersizeIN As Integer, buffertypeIN As Integer, numNodes As Integer, flowCntrlSel As Integer, topologySel As Integer, pipelineTypeIn As Integer, pipelinestages As Integer, linkLatencyIN As Integer, creditbasedON_in As Boolean)
        ' debugMsg reads debugNode, so it must exist before the first debugMsg call.
        debugNode = New debug(numNodes)

        ' NodeID is set before debugMsg(5) and the router table, since both use it.
        NodeID = id
        debugMsg(5)
        buffersize = buffersizeIN
        buffertype = buffertypeIN
        linkLatency = linkLatencyIN
        table = New routerTable(numNodes, NodeID, 0)
        debugMsg(6)
        flowControlType = flowCntrlSel

        pipelineType = pipelineTypeIn


        numPipelineStages = pipelinestages
        creditbasedON = creditbasedON_in
        ' Stages are indexed 1..numPipelineStages and slot 0 is never used, so 4 stages give an
        ' array of 5 slots.
        ReDim pipelinestage(numPipelineStages) 'resize pipeline stages to the number of pipelineStages
        SendingLink = New linkStatus
        SendingLink.latencyLeft = 0
        InitializeComponent()
        debugMsg(7)
        nextBufferToPipeline = 0 'Uses the variable to track the next bufferToPipeline so no one buffer always has priority

        ' Set after InitializeComponent so it replaces the designer's background colour.
        Me.BackColor = Color.Transparent
    End Sub

    Public Sub incomingflit(ByVal flit As Flit, ByVal bufferIN As Integer)

        If (numBuffers > 0) Then
            ' The flit is stored before BufferWrite_RouteComp runs so that the buffer count
            ' includes it.
            buffer(bufferIN).inputFlit(flit)
            debugMsg(0, bufferIN, NodeID)
            flit.currentBufferID = bufferIN 'modify the flits current router buffer
            If (pipelinestage(1) Is Nothing) Then
                BufferWrite_RouteComp()
                debugMsg(1, NodeID)
            End If

            ' Hops are not counted at the source node.
            If NodeID <> flit.source Then
                flit.hops = flit.hops + 1
            End If

        Else
            MsgBox("Need AT LEAST one buffer for router microarchitecture to node.incomingflit() work properly. Contact system admin.")
        End If

    End Sub
    Public Sub BufferWrite_RouteComp()
        If pipelinestage(1) Is Nothing Then  'if no flit in VCalloc into SWalloc

            ' A new flit enters stage 1 only while the buffers report more flits than stages 1..N
            ' hold. With 3 buffered and 3 in the pipeline, nothing is sent.
            If getAllBufferNumFlits() > getTotalNumFlitsInPipeline() Then  ' StrictPriority- Change this line to change between CreditBased/ NonCreditBased operation
                sendFlit()
                ' This relies on sendFlit having placed a flit in stage 1.
                Dim nextHop As Integer = table.getNextHop(pipelinestage(1).destination)
                pipelinestage(1).Router_outlink = nextHop 'retrieve of the outlink form the router table using destination

            End If
        End If
    End Sub
    Public Sub VCallocation()
        If (pipelinestage(2) Is Nothing) Then
            ' If stage 1 is empty, this copies Nothing forward and stage 2 stays empty.
            pipelinestage(2) = pipelinestage(1)   'move from BW/RC into VC allocation stage																'leave this stage for the same cycle for VCAllocation to move into VCAlloc stage
            pipelinestage(1) = Nothing
        End If
    End Sub
    Public Sub SwitchAllocation() 'move flit from VC to SW stage if stage is free
        If (pipelinestage(3) Is Nothing) Then
            pipelinestage(3) = pipelinestage(2)
            pipelinestage(2) = Nothing
        End If
    End Sub
    Public Sub SwitchTraversal() 'move flit from SW to ST stage if stage is free

        If pipelinestage(4) Is Nothing Then   'the next stage
            pipelinestage(4) = pipelinestage(3)
            pipelinestage(3) = Nothing
        End If
    End Sub
    Public Function LinkTraversal()

        ' The last stage is numPipelineStages, not a fixed index, so this also covers pipelines
        ' shorter or longer than four stages.
        Dim FlitSending As Flit = pipelinestage(numPipelineStages)

        If (FlitSending IsNot Nothing) Then 'link traversal occurs from the last stage
            ' Credits are counted even when creditbasedON is False; the flag only decides whether
            ' an exhausted count blocks sending. If no register matches the outlink,
            ' resourceAvailable keeps its value from the previous call.
            For i = 0 To numcreditRegisters - 1
                If credit_Registers(i).linkID = FlitSending.Router_outlink Then
                    If credit_Registers(i).credit_count > 0 Then
                        ' The credit is taken only in the call that hands the flit out; a call
                        ' that holds it for the link latency takes none.
                        If Not latencySET Then credit_Registers(i).flit_sent() 'update credit count
                        resourceAvailable = True
                    Else
                        resourceAvailable = False
                    End If
                End If
            Next
            If resourceAvailable Or Not creditbasedON Then
                If Not latencySET Then
                    If (linkLatency > 0) Then  'if the global latency is a non zero value
                        SendingLink.latencyLeft = linkLatency  'set the latency left variable to the link latency
                        latencySET = True
                    Else
                        pipelinestage(numPipelineStages) = Nothing 'else clear the link status
                        Return FlitSending 'since latency = 0, else statement should never be entered- die and re-evaluate
                    End If
                End If
                ' With linkLatency = 2, a flit leaves in the same call that arms the countdown
                ' (latencyLeft drops to 1). The next flit at the last stage is held while 1 counts
                ' to 0, then for one more call that disarms, and leaves on the third call.
                If latencySET And SendingLink.latencyLeft = linkLatency Then
                    SendingLink.latencyLeft = SendingLink.latencyLeft - 1  'decrement the latency left variable
                    pipelinestage(numPipelineStages) = Nothing 'else clear the link status
                    Return FlitSending
                ElseIf latencySET And SendingLink.latencyLeft > 0 Then
                    SendingLink.latencyLeft = SendingLink.latencyLeft - 1  'decrement the latency left variable
                    FlitSending = Nothing
                ElseIf latencySET And SendingLink.latencyLeft = 0 Then
                    FlitSending = Nothing
                    latencySET = False
                End If
            End If
        End If
        Return Nothing  'there is no link traversal thus nothing is sent to the outlink status variable
    End Function

    Public Sub sendFlit()
        Dim bufferToPipeline As Integer
        If flowControlType = 0 Then
            bufferToPipeline = roundRobin_bufferSel()
            debugMsg(2, NodeID, bufferToPipeline)
        Else
            MsgBox("This type of flow control has not been coded yet in sendFlit(). Please contact administrator.")
        End If
        debugMsg(3, NodeID, bufferToPipeline)
        Dim Flit As Flit

        ' When flowControlType is not 0, bufferToPipeline keeps its default of 0 after the
        ' message, so buffer 0 is read.
        If bufferToPipeline <> 99 Then
            Flit = buffer(bufferToPipeline).nextFlit_toPipeline()
        Else
            Flit = Nothing
            MsgBox("In node(" & NodeID & ").sendFlit(), roundRobin buffer selection could not find a buffer to select. Must have called sendFlit() in ERROR.")
        End If
        If Flit IsNot Nothing Then 'added if condition to stop adding null flits into pipeline
            pipelinestage(1) = Flit
            debugMsg(4, NodeID, Flit.packetID)
            'if flitSend is not nothing, send the flit to the next stage, else try again later
        Else
            MsgBox("sentflit() within node" & NodeID & _
                   "selected an empty buffer slot instead of a flit to send into the pipeline. Contact system admin.")
        End If
    End Sub
    Private Function roundRobin_bufferSel()
        'This function sends out the index of the nextFlit to be sent into the pipeline. It begins search at whichever buffer was last selected
        'For example, if this function was called and returned a buffer index of 3, the next time this function is called again it will
        'begin its search at the buffer 3, rather than always at buffer 0.
        'What this giveds is as set of flits that will be at a more equal probability to be selected to enter the pipeline in a given instance
        Dim indexGiven As Integer
        For i = 0 To numBuffers - 1
            ' Only the slot at each buffer's nextToPipeline is checked. The pointer moves past the
            ' buffer it picks, so after returning 3 the next search starts at buffer 4 (mod
            ' numBuffers).
            If buffer(nextBufferToPipeline).b(buffer(nextBufferToPipeline).nextToPipeline) IsNot Nothing Then
                indexGiven = nextBufferToPipeline
                nextBufferToPipeline = (nextBufferToPipeline + 1) Mod numBuffers
                Return indexGiven
            Else
                nextBufferToPipeline = (nextBufferToPipeline + 1) Mod numBuffers 'increment counter to next buffer for next time we call this function
            End If
        Next
        ' 99 is the "none found" value, and callers compare against it. With numBuffers = 0 the
        ' loop is skipped and 99 is returned.
        Return 99 'if no flit was found to be pipelined, return 99
    End Function
    Public Sub addLink(ByVal linkIDin As Integer, ByVal direction As String, ByVal NodeConnect As Integer)
        ' link_Statuses starts with one slot, so the first call keeps length 1. Each later call
        ' adds one slot, so the length always equals linkIndex.
        ReDim Preserve link_Statuses(linkIndex)  'increase the array size by 1
        link_Statuses(linkIndex) = New linkStatus 'add a new link_Status
        link_Statuses(linkIndex).linkID = linkIDin ' used to establish the new linkStatus' liD
        link_Statuses(linkIndex).downstreamNode = NodeConnect  ' set the current router and new link status's destination to be the same
        link_Statuses(linkIndex).latencyLeft = 0  'set the default to 0
        link_Statuses(linkIndex).direction = direction
        linkIndex = linkIndex + 1 'increment the pointer to the next available link space
    End Sub
    Public Sub initBuffers()

        Dim numLinks As Integer = findNumLinks()

        If buffertype = 6 Then ' no buffers
            numBuffers = 0
        ElseIf buffertype < 3 Then  'single buffer
            numBuffers = 1
            buffer(0) = New buffer(buffersize, NodeID, 0, debugNode, _
                                   "routerInNode" & NodeID & "_sharedBuffer")
        ElseIf buffertype > 2 Then  'shared buffer per link
            ' Links must all be added before this runs. With 4 links there are 5 buffers (0..4) in
            ' an array of 6 slots. Buffers 1..numLinks are handed to links by setbufferConnect.
            ReDim buffer(numLinks + 1)
            numBuffers = numLinks + 1 'maximum number of neighbors (numLinks) * (two Q's per link) + processor injection link Q
            For i = 0 To numLinks
                buffer(i) = New buffer(buffersize, NodeID, i, debugNode, _
                                       "routerInNode" & NodeID & "_buffer" & i)
            Next
        Else
            MsgBox("This bufferSetting has not been coded yet in Node.Vb -> initbuffers(). Please contact admin.")
        End If
    End Sub
    Public Sub initCreditRegisters()
        ' One register per link, in link order. It copies downstreamBuffer, so that field must
        ' already be set on each link status.
        ReDim credit_Registers(findNumLinks() - 1)  'find the number of links to establish credit registers for
        For i = 0 To findNumLinks() - 1
            credit_Registers(i) = New credit_register(link_Statuses(i).downstreamNode, link_Statuses(i).downstreamBuffer, link_Statuses(i).linkID, buffersize)
            ' The count is added to rather than reset, so this runs once per router.
            numcreditRegisters = numcreditRegisters + 1 'increment the number of creditRegisters

        Next
    End Sub
    Public Sub initRouterTable(ByVal topologysel As Integer)
        table.initStaticTable(topologysel, findNumLinks(), link_Statuses)
        'link position in router table is used to derive port
        'when router is singly connected to a mesh (mesh has four ports therefore ports must be mapped so the
        'router in question is connected to only ONE link and one link only. Mapping is used to mitigate this by
        'assigning/ mapping appropriate links to the output port(s) of the router.
        '0 = Uplink from the processor
        '1 = Top
        '2 = Right
        '3 = Bottom
        '4 = Left
        'Table for singly connected mesh router
        '                                  [dest]                  inLink
        'Router1
        'Uplink + Router13 =               [r13]                   0
        'Router13 + Uplink =               [r1]                    0
        'Router1 + Router13 =              [r0,r2...r12,r14...]    3

        'Table for doubly connected mesh router
        'Router1
        'Uplink + only uplink =            [r1]                    0
        'Router1 + Router4 =              [r0,r4...]              3
        'Router1 + Router2 =              [r2...]                 2
    End Sub
    Public Function setbufferConnect(ByVal linkIDin As Integer)
        If buffertype < 3 Then
            Return (0) 'only one buffer no matter what

        ElseIf buffertype = 6 Then
            ' This is the same 99 value that roundRobin_bufferSel uses for "no buffer".
            Return 99  'this should never be called with no buffers
        Else

            ' The count is incremented before use, so the first link gets buffer 1 and buffer 0 is
            ' never given to a link. initBuffers must run first so buffer(bufferCount) exists.
            bufferCount = bufferCount + 1
            buffer(bufferCount).linkID = linkIDin ' assign the new buffer this links ID

            'Base on the Link ID, find the number id of the next router downstream
            'and transmit that number as the bufferID of the house buffer that holds flits in from that neighbor
            'each link has a link status that logs its linkID as well as the nextDownstream Node
            For i = 0 To linkIndex - 1
                If link_Statuses(i).linkID = linkIDin Then
                    link_Statuses(i).downstreamBuffer = bufferCount
                End If
            Next
            Return bufferCount
        End If
    End Function

    'return a boolean for whether a flit is ready to be claimed by the attached processor
    Public Function packetWaiting()
        If pipelinestage(numPipelineStages) IsNot Nothing Then
            ' Returns True only when the flit in the last stage is bound for another node.
            If pipelinestage(numPipelineStages).destination <> NodeID Then  'if the packet ready is NOT local to the router
                Return True
            End If
        End If
        Return False
    End Function
    Public Function GetnumFlits(ByVal bufferID As Integer)
        Dim counter As Integer = 0
        Dim bufString As String = buffer(bufferID).ToString
        ' Relies on the buffer string listing flits separated by commas with no trailing comma.
        ' "f1,f2,f3" gives 3.
        If bufString = "" Then Return 0
        For Each c As Char In bufString
            If c = "," Then counter = counter + 1
        Next
        Return (counter + 1)
    End Function
    Public Function checkPipelineSlot(ByVal pipelinePosition As Integer)
        If pipelinestage(pipelinePosition) IsNot Nothing Then
            Return True
        Else : Return False
        End If
    End Function
    Public Function getAllBufferNumFlits()
        Dim totalNumFlits As Integer = 0
        For i = 0 To numBuffers - 1
            totalNumFlits = totalNumFlits + GetnumFlits(i)
        Next
        Return (totalNumFlits)
    End Function
    Public Function getTotalNumFlitsInPipeline()
        Dim totalFlitsInPipe As Integer = 0
        For i = 1 To numPipelineStages  'ignore index 0
            If pipelinestage(i) IsNot Nothing Then
                totalFlitsInPipe = totalFlitsInPipe + 1
            End If
        Next
        Return (totalFlitsInPipe)

    End Function
    Public Function getAllFlitColors() ' an array for all flit colors for the display graphic
        ' With no flits the upper bound is -1, which gives an empty array. The length comes from
        ' the string-based count, so it must match the non-empty slots found below among the first
        ' My.Settings.buffersize slots.
        Dim colorArray(getAllBufferNumFlits() - 1) As SolidBrush
        Dim colorArrayIndex As Integer = 0
        For i = 0 To numBuffers - 1 'loop through all buffers
            For j = 0 To My.Settings.buffersize - 1 ' traverse trough all buffer slots
                If buffer(i).b(j) IsNot Nothing Then
                    colorArray(colorArrayIndex) = buffer(i).b(j).color
                    colorArrayIndex = colorArrayIndex + 1
                End If
            Next
        Next
        Return (colorArray)
    End Function

    Public Function output_status() As String

        Dim fileString As String
        If getAllBufferNumFlits() = 0 Then
            fileString = "Node" & NodeID & " has no flits."
        Else
            fileString = "Node" & NodeID & " contains flits "
            For i = 0 To numBuffers - 1
                ' Buffer strings are joined with no separator between them.
                fileString = fileString & buffer(i).ToString()
            Next
            For i = 1 To numPipelineStages
                If pipelinestage(i) IsNot Nothing Then
                    fileString = fileString & vbCrLf & _
                       "Pipeline stage " & i & " contains flit " & pipelinestage(i).packetID
                End If
            Next

        End If
        Return (fileString)

    End Function
    Public Function findNumLinks()
        Return linkIndex
    End Function

    ''' <summary>
    ''' Clears what collect_droppedFlitInfo gathers.
    ''' </summary>
    Public Sub clear_droppedFlitInfo()

        For i = 0 To numBuffers - 1
            buffer(i).flowControl_string = "" 'clear the string of each buffer
        Next
    End Sub 'Clear information gathered for the gen_dropped_flits_file flag
    Public Function collect_droppedFlitInfo()
        Dim gatheredString As String = "" 'initialize string to blank

        For i = 0 To numBuffers - 1
            gatheredString = gatheredString & buffer(i).flowControl_string 'concatenate the strings
        Next

        Return gatheredString

    End Function 'Gather information for the gen_dropped_flits_file flag

    Public Overrides Function ToString() As String
        Dim fileString As String
        If getAllBufferNumFlits() = 0 Then
            fileString = "Node" & NodeID & " has no flits."
        Else
            fileString = "Node" & NodeID & " contains flits"
            For i = 0 To numBuffers - 1
                If GetnumFlits(i) > 0 Then fileString = fileString & vbCrLf & "Buffer " & i & ": " & buffer(i).ToString()
            Next
        End If
        fileString = fileString & vbCrLf & "The link connections are: " & _
            "Top = " & Connection0 & "; " & _
               "Right = " & Connection1 & "; " & _
               "Bottom = " & Connection2 & "; " & _
               "Left = " & Connection3 & vbCrLf

        Return fileString
    End Function

    Public Function findNumDroppedFlits()
        Dim totalFlits_dropped As Integer = 0
        For i = 0 To numBuffers - 1
            totalFlits_dropped = totalFlits_dropped + buffer(i).flitsdropped
        Next
        debugMsg(8, totalFlits_dropped)
        Return totalFlits_dropped

    End Function 'run simulation to check the total number of dropped flits in the network

    Private Sub Router_MouseHover(sender As Object, e As EventArgs) Handles Me.MouseHover 'tell node to display tool tip
        mtoolTip = Me.ToolTip1
        mtoolTip.Show("HERE", Me)
    End Sub
    Private Sub NodePic_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NodePic.MouseHover
        ToolTip1.Show(textboxToolTip, Me)
        Me.Refresh()
    End Sub

    Public Property textboxToolTip As String
        Get
            Return ToolTip1.GetToolTip(NodePic)
        End Get
        Private Set(value As String)
            ToolTip1.SetToolTip(NodePic, value)
        End Set
    End Property

    Private Sub debugMsg(ByVal msgIndex As Integer, ByVal Optional int1 As Integer = 0, _
                         ByVal Optional int2 As Integer = 0)
        ' The whole array is built on every call, whether or not a message is shown. Message 0
        ' reads int1 as the buffer and int2 as the router.
        Dim MsgBoxArray As String() = New String(8) {"2-1-1 incomingflit() sent flit into buffer " & int1 & " of Router" & _
                int2 & ". (source: Router.vb)",
               "2-1-2 incomingflit() found pipelinestage(1) was empty in Router" & int1 & _
                " and called BW+RC pipelinestage. (source: Router.vb)",
                    "A --> Router" & int1 & " called sendFlit() to send a new flit into router pipeline. " _
            & "Selected flit from buffer " & int2 & ". (source: Router.vb)",
               "B --> Router" & int1 & " called buffer.nextFlit_toPipeline to send flit in buffer " & int2 & _
               " into the router pipeline. (source: Router.vb)",
        "C --> Router" & int1 & " sent flit " & int2 & " into pipeline stage 1." & " (source: Router.vb)",
        "Node Init: node" & NodeID & "-1 : Router Initialization start. (source: Router.vb)",
        "Node Init: node" & NodeID & "-2 : Routing Table initialization finished. (source: Router.vb)",
        "Node Init: node" & NodeID & "-3 : router.new() complete. (source: Router.vb)",
        "findDroppedFlits() called with result = " & int1 & "."}

        ' Messages 0-4 are flow-control messages, 5-7 are initialization messages and 8 is the
        ' dropped-flit count. Each group shows only when its debug flag for this node is on.
        If debugNode.flow_control_node(NodeID) And msgIndex < 5 Then 'Case flow control debug
            MsgBox(MsgBoxArray(msgIndex))
        ElseIf debugNode.init_node(NodeID) And msgIndex > 4 And msgIndex < 8 Then 'Case initialization debug
            MsgBox(MsgBoxArray(msgIndex))
        ElseIf debugNode.stat_create_dropped_flits And msgIndex > 7 Then
            MsgBox(MsgBoxArray(msgIndex))
        End If


    End Sub

End Class
