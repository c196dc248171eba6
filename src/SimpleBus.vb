''' <summary>
''' Only one flit is on the bus at a time. grantAccess stays False from a grant until that flit is
''' delivered, so no second grant can overwrite sharedMedium.
''' </summary>
Public Class SimpleBus
    'A shared medium, only one router can use the bus at a time
    'think of addrbus and databus in a microprocessor
    Private numNodes As Integer
    Public busNode(0) As Router
    Public busLink(0) As BasicLink
    Public busLatency As Integer
    Public bandwidth As Integer
    Public flowControl_string As String   'One of the following: [Round Robin, State Machine, Token] 
    Public numPackets_leftNetwork As Integer
    Public total_cycles As Integer
    Private debug As debug
    Private bus1 As bus
    Private topform As TopologyForm
    ''' <summary>
    ''' Round-robin pointer. It is advanced past every node the arbitrator checks, including the
    ''' winner, so the next search starts after the winner.
    ''' </summary>
    Private nextToSend As Integer = 0
    Private grantAccess As Boolean = True

    Private Structure bus
        Public sharedMedium As Flit 'the data on the bus, null when empty
        Public latencyLeft As Integer  'remaining travel time to reach router input
    End Structure

    Sub New(ByVal numNode As Integer, ByVal form As TopologyForm, ByVal nodeCords() As Point, ByVal _
            buffersize As Integer, ByVal FlowCntrlType As Integer, ByVal BusLatencyIN As Integer, ByVal _
            nodeLatency As Integer, ByVal routerPipelineType As Integer, ByVal routerPipelineStages As Integer)
        debug = New debug(numNode)
        bus1 = New bus
        topform = form
        numNodes = numNode
        busLatency = BusLatencyIN
        Dim i As Integer
        'Node, Link, and text width (all use units of pixels)
        Dim nodewidth As Integer
        Dim link_width As Integer
        'Node, Link, and text height (all use units of pixels)
        Dim nodeheight As Integer
        Dim offset As Integer

        Dim busLength As Integer = 0
        Dim baseXy As New Point
        Dim sqrtNumNodes As Integer = Math.Sqrt(numNodes)

        nodeheight = My.Settings.NodeSize
        nodewidth = nodeheight
        link_width = My.Settings.LinkSize

        ' Gives indexes 0 to numNodes. Only 0 to numNodes-1 are filled below, and the last slot
        ' stays Nothing.
        ReDim busNode(numNodes)
        offset = Math.Ceiling(numNodes / 2) 'offset of bus from center of form

        debugMsg(0, 0)

        ' For 4 nodes of width 20 and links of width 10, the length is 4*20 + 3*10 = 110 pixels.
        busLength = nodewidth * numNodes + link_width * (numNodes - 1)
        'Compute base coordinates to begin placing nodes on form
        If busLength < form.ClientSize.Width Then
            ' Half the form width minus half the bus length. With a width of 400 this gives 200 -
            ' (40 + 15) = 145. The Double is rounded when it is stored in the Integer X.
            baseXy.X() = form.ClientSize.Width / 2 - (nodewidth * (numNodes / 2) + link_width * (numNodes - 1) / 2)
            baseXy.Y() = form.ClientSize.Height / 2
        Else
            baseXy.X() = form.ClientSize.Width / 2 - (nodewidth * (numNodes / 4) + link_width * (numNodes - 1) / 4)
            baseXy.Y() = form.ClientSize.Height / 2 - (nodeheight + link_width)
        End If


        debugMsg(1, 0)

        For i = 0 To numNodes - 1
            busNode(i) = New Router(i, buffersize, 0, numNodes, FlowCntrlType, 0, 1, 1, 0, False)
            debugMsg(2, i)
            With busNode(i)
                .Location() = nodeCords(i)
                .Height() = nodeheight
                .Width() = nodewidth
                .Tag() = i   'ID number for nodes
            End With
            ' Each node must sit in DrawingArea to be shown and to raise the click and hover
            ' events hooked below.
            form.DrawingArea.Controls.Add(busNode(i))
            debugMsg(3, i)
            AddHandler busNode(i).NodePic.Click, New EventHandler(AddressOf form.NodeClick_Event)
            AddHandler busNode(i).NodePic.MouseHover, New EventHandler(AddressOf form.NodeHighlight_Event)
            AddHandler busNode(i).NodePic.MouseLeave, New EventHandler(AddressOf form.NodeStopHighlight_Event)
            busNode(i).initBuffers()
        Next i

        debugMsg(4, 0)

    End Sub

    ''' <summary>
    ''' Order within a tick: grant and load the bus, advance every pipeline, then count down or
    ''' deliver. With busLatency 2 and a grant on tick t, the flit is delivered on tick t+2. With
    ''' busLatency 0 it is delivered on the same tick.
    ''' </summary>
    Public Sub clocktick(ByVal currentcycleIN As Integer)

        Dim nextAccessToBus As Integer

        ' Both counters hold this tick only. Read them after clocktick returns and before the next
        ' call.
        numPackets_leftNetwork = 0  'Reset count at beginning of each clock tick
        total_cycles = 0

        'Central arbitrator makes decision about which node gets access to the bus
        'Checks if any node requests use of the shared medium (the bus network)
        If busRequest() Then
            debugMsg(6, 0)

            nextAccessToBus = Central_arbitrator()  'runs the flow control scheme and chooses which node gets access to the bus
            ' 99 is the no-grant value, so it stays distinct only while numNodes is at most 99.
            If nextAccessToBus <> 99 Then
                'NodeID of 99 is returned when no node is granted access. This happens when using round-robin arbitration and
                'there is not a request from the node that is up next in line of waiting to accessing the bus.
                bus1.sharedMedium = output_nextPacket(nextAccessToBus)  'request a packet from the pipeline of that node
                bus1.latencyLeft = busLatency
                topform.colorGrantedNode_busNetwork(nextAccessToBus, True) 'highlight the node granted access to the bus
                debugMsg(9, nextAccessToBus)
            End If
        End If

        'move packets that have arrived at the input port to the buffer
        'Includes the router pipeline and buffer


        'Check the node at output port '0'        
        advanceNode_pipelines(currentcycleIN)
        debugMsg(17, 0)


        'Packet on bus network must travel latency before reaching the input port of the destination
        If bus1.latencyLeft > 0 Then
            bus1.latencyLeft = bus1.latencyLeft - 1 'time remaining to reach router input
            debugMsg(10, 0)
        ElseIf bus1.sharedMedium IsNot Nothing Then
            ' The flit enters input port 0 of its destination, so destination must be a valid node
            ' index.
            busNode(bus1.sharedMedium.destination).incomingflit(bus1.sharedMedium, 0)
            debugMsg(11, bus1.sharedMedium.destination)
            topform.colorGrantedNode_busNetwork(99, False) 'clear highlight from entire bus
            bus1.sharedMedium = Nothing
            grantAccess = True
        Else
            debugMsg(12, 0)
        End If

    End Sub


    ''' <summary>
    ''' Or rather than OrElse, so every node is polled. Returns True if any node has a packet
    ''' waiting.
    ''' </summary>
    Private Function busRequest()
        debugMsg(5, 0)
        Dim isrequest As Boolean = False
        For i = 0 To numNodes - 1
            isrequest = isrequest Or busNode(i).packetWaiting()
        Next i
        Return isrequest
    End Function

    Private Function Central_arbitrator()
        'The central arbitrator grants one node access to the network at one time.
        'There are several methods to determine which request node gets selected.
        'Examples of access arbitration include:
        '       1. Round-Robin Arbitration
        '       2. State Machine Arbitration
        '       3. Token Based Arbitration

        'Right now, just create a simple central arbitration behavior
        debugMsg(7, 0)

        ' Checks at most numNodes nodes. With 4 nodes, nextToSend 2, node 2 idle and node 3
        ' waiting, node 3 is granted and nextToSend becomes 0. While grantAccess is False, the
        ' pointer wraps back to where it started and 99 is returned.
        For i = 0 To numNodes - 1
            If grantAccess And busNode(nextToSend).packetWaiting Then
                Dim nextToSend_Saved As Integer = nextToSend
                nextToSend = (nextToSend + 1) Mod numNodes
                grantAccess = False
                debugMsg(8, nextToSend_Saved) 'Update the message to which node has been granted access
                Return nextToSend_Saved
            Else
                nextToSend = (nextToSend + 1) Mod numNodes
            End If
        Next i
        Return 99
    End Function

    ''' <summary>
    ''' Stages run from last to first, so each flit moves at most one stage per call. Indexes run
    ''' from 0 to numPipelineStages.
    ''' </summary>
    Private Sub advanceNode_pipelines(ByVal currentcycle As Integer)
        For j = 0 To numNodes - 1
            Dim firstStageFree As Boolean = False   'set when stage 1 was free and took stage 0's flit
            Dim travelTime As Integer
            For i = (busNode(j).numPipelineStages - 1) To 0 Step -1
                'Check if last stage has a packet that has reached the destination
                'If the packet destination is this node, output the packet

                If busNode(j).pipelinestage(i + 1) IsNot Nothing Then
                    If busNode(j).pipelinestage(i + 1).destination = j Then
                        ' For a flit created on cycle 10 and leaving on cycle 17, the travel time
                        ' is 7.
                        travelTime = currentcycle - busNode(j).pipelinestage(i + 1).initial_cycle
                        total_cycles = total_cycles + travelTime
                        numPackets_leftNetwork = numPackets_leftNetwork + 1
                        busNode(j).pipelinestage(i + 1) = Nothing
                        busNode(j).buffer(0).outputFlit()
                        debugMsg(16, j)
                    End If
                End If
                If busNode(j).pipelinestage(i + 1) Is Nothing Then
                    busNode(j).pipelinestage(i + 1) = busNode(j).pipelinestage(i)
                    If i = 0 Then
                        firstStageFree = True
                    Else
                        busNode(j).pipelinestage(i) = Nothing   'the flit has moved on to the next stage
                    End If
                End If
            Next i

            'If not, see if there is space in buffer.
            If (busNode(j).getAllBufferNumFlits() > busNode(j).getTotalNumFlitsInPipeline()) And firstStageFree Then
                'If buffer has space, send the first buffer a flit
                busNode(j).sendFlit() 'Send a flit into the buffer
            Else
                ' The shift copies stage 0 forward without clearing it. This clears stage 0 when
                ' no new flit is sent.
                If firstStageFree Then
                    busNode(j).pipelinestage(0) = Nothing
                End If
            End If  'Otherwise stall the flit in the pipeline
        Next j 'each node
    End Sub

    ''' <summary>
    ''' Takes the flit in the last stage, clears that stage, and removes a flit from buffer 0.
    ''' </summary>
    Private Function output_nextPacket(ByVal node As Integer)
        'Get packet from pipeline - one of the nodes
        Dim packet As Flit = busNode(node).pipelinestage(busNode(node).numPipelineStages)
        busNode(node).pipelinestage(busNode(node).numPipelineStages) = Nothing

        ' Request for new packet from input buffers
        If packet IsNot Nothing Then
            busNode(node).buffer(0).outputFlit()
            debugMsg(15, node)
        Else
            MsgBox("ERROR: attempted to take packet from node" & node & "'s pipeline but no packet found. (source: simplebus.vb)")
        End If

        Return packet
    End Function

    ''' <summary>
    ''' packet1.source must be a valid node index. The flit enters that node at input port 0.
    ''' </summary>
    Public Sub input_NewPacket(ByVal packet1 As Flit)
        Dim sourceNum As Integer = packet1.source

        debugMsg(13, sourceNum)

        busNode(sourceNum).incomingflit(packet1, 0)  'place the packet into the pipeline

        debugMsg(14, sourceNum)

    End Sub

    Private Sub debugMsg(ByVal msgIndex As Integer, ByVal int1 As Integer)
        'Provides debugging information needed to troubleshoot the code
        Dim msgArray(17) As String
        msgArray(0) = "Bus Init: 3 : Bus initialization begin. (source: SimpleBus.vb)"
        msgArray(1) = "Bus Init: 4 : Bus length and base coordinates calculated. (source: SimpleBus.vb)"
        msgArray(2) = "Bus Init: 5 : Node" & int1 & " created. (source: SimpleBus.vb)"
        msgArray(3) = "Bus Init: 6 : Node" & int1 & " added to form. (source: SimpleBus.vb)"
        msgArray(4) = "Bus Init: 7 : All node controls have been added to the bus. (source: SimpleBus.vb)"
        msgArray(5) = "Bus FlowControl: 1 : Checking for nodes requesting use of bus. (source: SimpleBus.vb)"
        msgArray(6) = "Bus FlowControl: 2 : Node request = True. (source: SimpleBus.vb)"
        msgArray(7) = "Bus FlowControl: 3 : Using the arbitor to grant use of bus. (source: SimpleBus.vb)"
        msgArray(8) = "Bus FlowControl: 4 : The arbitor granted access to node" & int1 & ". (source: SimpleBus.vb)"
        msgArray(9) = "Bus FlowControl: 6 : Packet from node" & int1 & " was sent onto the bus. (source: SimpleBus.vb)"
        msgArray(10) = "Bus FlowControl: 7(1) : Bus is in use. (source: SimpleBus.vb)"
        msgArray(11) = "Bus FlowControl: 7(2) : Packet on bus has reached destination node" & int1 & ". (source: SimpleBus.vb)"
        msgArray(12) = "Bus FlowControl: 7(3) : No action taken within shared bus this cycle. (source: SimpleBus.vb)"
        msgArray(13) = "Bus FlowControl: 8 : Packet created for node" & int1 & ". (source: SimpleBus.vb)"
        msgArray(14) = "Bus FlowControl: 9 : Packet sent into buffer for node" & int1 & ". (source: SimpleBus.vb)"
        msgArray(15) = "Bus FlowControl: 5 : Packet taken from node" & int1 & ". (source: SimpleBus.vb)"
        msgArray(16) = "Bus FlowControl: 5 : Packet has reached its destination at node" & int1 & " and left the network. (source: SimpleBus.vb)"
        msgArray(17) = "Bus FlowControl: 5 : Pipeline for all nodes connected to bus advanced. (source: SimpleBus.vb)"

        ' Indexes 0 to 4 are setup messages and 5 to 17 are flow-control messages. MsgBox is
        ' modal, so each enabled message pauses the simulation.
        If (debug.init_bus And msgIndex < 5) Then
            MsgBox(msgArray(msgIndex))
        ElseIf (debug.flow_control_bus1 And msgIndex > 4) Then
            MsgBox(msgArray(msgIndex))
        Else
            'do nothing
        End If

    End Sub

End Class
