Option Explicit On

''' <summary>
''' Holds every node and link of the network and advances them together, one clock cycle per
''' clocktick call.
''' </summary>
Public Class Topology

    Dim numNodes As Integer                 'how many nodes are in your network
    Dim numLinks As Integer                 'how many links do you need
    Dim injType As Integer                  'will allow you to set the injection option
    Public TopNodes() As Node = New Node(0) {}      'array of nodes, each node is indexed by is ID number.
    Public TopLinks() As BasicLink = New BasicLink(0) {}    'array of links, each link is indexed by is ID number.
    Public flowControl_string As String     'string that represents flow of topology
    Public numFlits_leftNetwork As Integer  'used to see how many flits left the entire nwtwork, used for throughput
    Public total_cycles As Integer          'total time flits took to finish, used for latency
    Public total_hops As Integer

    Private debug As debug              'object/class that determines debug options


    Public Sub New(ByVal numNode As Integer, ByVal numLink As Integer, ByVal injectionType As Integer)

        debug = New debug(numNode)

        'initializes variables
        numNodes = numNode
        numLinks = numLink
        injType = injectionType

        ReDim TopNodes(0 To numNodes - 1)
        ' clocktick reads links from index 1, so this holds numLinks + numNodes + 1 slots. With 4
        ' nodes and 6 links, slots run from 0 to 10.
        ReDim TopLinks(0 To numLinks + numNodes)

    End Sub

    ''' <summary>
    ''' Or evaluates both sides, so isFull is always called. When inputBuffer_options is 1 and
    ''' buffer 0 of the source is full, the flit is not placed and nothing is logged.
    ''' </summary>
    Public Sub input_NewFlit(ByVal flitIN As Flit)
        Dim sourceID = flitIN.source
        debugMsg(0, 0, 0, 0)

        'By pass input buffer if set as an option, or if the input buffer is NOT full
        If (Not (TopNodes(sourceID).router.buffer(0).isFull()) Or (Not (My.Settings.inputBuffer_options = 1))) Then
            flowControl_string += "Flit" & flitIN.packetID & " was sent into node" & flitIN.source & " with destination node" & flitIN.destination & vbCrLf
            TopNodes(sourceID).newFlit(flitIN)         'places flit into input buffer
            debugMsg(1, 0, 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' Same acceptance rule as input_NewFlit, applied to a whole packet.
    ''' </summary>
    Public Sub input_NewPacket(ByVal packetIN As Packet)
        Dim sourceID As Integer = packetIN.source
        debugMsg(0, 0, 0, 0)

        'By pass input buffer if set as an option, or if the input buffer is NOT full
        If (Not (TopNodes(sourceID).router.buffer(0).isFull()) Or (Not (My.Settings.inputBuffer_options = 1))) Then
            flowControl_string += "Packet" & packetIN.packetID & " was sent into node" & packetIN.source & " with destination node" & packetIN.destination & vbCrLf
            TopNodes(sourceID).newPacket(packetIN)         'places flit into input buffer
            debugMsg(1, 0, 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' The counters and the log are reset on every call, so they hold only this cycle's values.
    ''' Read them after each tick and before the next one.
    ''' </summary>
    Public Sub clocktick(ByVal currentcycle As Integer)
        Dim movingflits_After_PipelineTraversal() As Flit = New Flit(numNodes) {}

        'clear all topology information from the prior clock cycle
        Dim cycles_count As Integer                     'stores how many clock cycles a flit took
        Dim flits_left_this_clockcycle = 0             'how many flits reached destination node and left net
        numFlits_leftNetwork = 0      'for throughput, how many flits left net overall
        total_cycles = 0              'for latency, increment # of clock cycles overall
        total_hops = 0                  'used to store total hops traversed

        flowControl_string = "" 'Used to track flow of link and topology

        clear_droppedFlitInfo()

        debugMsg(2, 0, 0, 0)
        ' One slot per node, indexed by node ID. Nothing means no flit left that router this
        ' cycle.
        movingflits_After_PipelineTraversal = advance_pipelinestage()                'forwards all the flits from link traversal to node input buffer
        debugMsg(3, 0, 0, 0)

        For i As Integer = 0 To numNodes - 1

            Dim nextnodeID As Integer = -1   'Destination node ID of next hop
            For j As Integer = 0 To TopNodes(i).router.numBuffers - 1 'Goes thru each buffer and checks to see if there is a credit received
                If TopNodes(i).router.buffer(j).Credit = True Then
                    debugMsg(4, i, j, TopNodes(i).router.buffer(j).linkID)
                    ' Every credit register whose linkID matches is notified, because the inner
                    ' loop does not stop at the first match.
                    nextnodeID = TopLinks(TopNodes(i).router.buffer(j).linkID).sendCredit(TopNodes(i).router.NodeID)    'returns credit to appropriate node
                    For k As Integer = 0 To TopNodes(nextnodeID).router.numcreditRegisters - 1                          'firgures out which credit register holds the link that has a credit
                        If (TopNodes(nextnodeID).router.credit_Registers(k).linkID = TopNodes(i).router.buffer(j).linkID) Then
                            TopNodes(nextnodeID).router.credit_Registers(k).credit_received()                   'then performs that function
                            debugMsg(5, nextnodeID, 0, 0)
                        End If
                    Next
                    ' Cleared so the same credit is not returned again on the next cycle.
                    TopNodes(i).router.buffer(j).Credit = False                                                         'resets credit to false
                End If
            Next
            nextnodeID = -1     'the credit's node is not a next hop; only a flit leaving this router sets one

            If movingflits_After_PipelineTraversal(i) IsNot Nothing Then                                            'figures out i fthers a flit needs to be forwarded towards another node or destination node
                nextnodeID = TopNodes(i).router.table.getNextHop(movingflits_After_PipelineTraversal(i).destination)
                debugMsg(6, i, nextnodeID, 0)
            End If

            ' A value of 0 from getNextHop marks the destination, and only positive values are
            ' used as a TopLinks index. A value below 0 leaves the flit untouched.
            If nextnodeID > 0 Then                                                                                  'if next node is another node, it sends the flit.
                flowControl_string += "Flit" & movingflits_After_PipelineTraversal(i).packetID & " sent from node" & i & " toward next node." & vbCrLf
                flits_left_this_clockcycle += 1                                                                     'used to check for network resource availability (i.e deadlock)
                debugMsg(7, nextnodeID, 0, 0)
                movingflits_After_PipelineTraversal(i).Router_inlink = nextnodeID
                TopLinks(nextnodeID).SendFlit(i, movingflits_After_PipelineTraversal(i))
            ElseIf nextnodeID = 0 Then
                debugMsg(8, 0, 0, 0)                                                                                'if next nodeID is 0 (i.e., the destination), it computed and displays destinaton inforamtion
                ' Example: a flit injected at cycle 5 that leaves at cycle 12 adds 7 cycles.
                cycles_count = currentcycle - movingflits_After_PipelineTraversal(i).initial_cycle
                total_cycles += cycles_count
                total_hops += movingflits_After_PipelineTraversal(i).hops
                numFlits_leftNetwork += 1
                flowControl_string += "Flit " & movingflits_After_PipelineTraversal(i).packetID & " reached its destination and left the network after " & cycles_count & " cycles." & vbCrLf
                flits_left_this_clockcycle += 1
            End If

        Next

        Dim BufferInfo_A As BasicLink.flit_and_header
        Dim BufferInfo_B As BasicLink.flit_and_header
        'does link forwarding for all nodes
        For j = 1 To numLinks

            ' Each link can deliver one flit in each direction per cycle. Index 0 is never
            ' forwarded.
            BufferInfo_A = TopLinks(j).moveforward_toA
            BufferInfo_B = TopLinks(j).moveforward_toB

            If (BufferInfo_A.flit1 IsNot Nothing) Then

                debugMsg(9, j, BufferInfo_A.nextnode, 0)
                TopNodes(BufferInfo_A.nextnode).router.incomingflit(BufferInfo_A.flit1, BufferInfo_A.buffer)
                flowControl_string += "  Flit" & BufferInfo_A.flit1.packetID & " arrived at node" & BufferInfo_A.nextnode & "." & vbCrLf
                flits_left_this_clockcycle += 1
            End If

            If (BufferInfo_B.flit1 IsNot Nothing) Then
                debugMsg(9, j, BufferInfo_B.nextnode, 0)
                TopNodes(BufferInfo_B.nextnode).router.incomingflit(BufferInfo_B.flit1, BufferInfo_B.buffer)
                flowControl_string += "  Flit" & BufferInfo_B.flit1.packetID & " arrived at node" & BufferInfo_B.nextnode & "." & vbCrLf
                flits_left_this_clockcycle += 1
            End If
        Next


        'for cycle accurate injection
        ' Each node passes the next flit of its packets, or a flit it held back while its input
        ' buffer was full, into its router. Injection runs last in the cycle, after the links have
        ' delivered their flits.
        For i = 0 To numNodes - 1
            TopNodes(i).sendNextFlit()        'Allow nodes to send flits
        Next

    End Sub


    ''' <summary>
    ''' The pipeline type is read from node 0 only and applied to every router. Any type other than
    ''' 0 or 1 shows a message and returns Nothing.
    ''' </summary>
    Public Function advance_pipelinestage()

        Dim movingflits(0 To numNodes - 1) As Flit
        If TopNodes(0).router.pipelineType = 0 Then
            'for each new clock cycle each router does the next part of traversing each buffer

            For i As Integer = 0 To numNodes - 1            'sends the flit to next node from the pipeline
                ' The flit handed out by link traversal is removed from the buffer it came from,
                ' found by currentBufferID.
                movingflits(i) = TopNodes(i).router.LinkTraversal()
                If Not movingflits(i) Is Nothing Then       'if there was actually a flit being sent and the flit is finished moving through the buffer
                    TopNodes(i).router.buffer(movingflits(i).currentBufferID).outputFlit()
                End If
            Next


            debugMsg(10, 0, 0, 0)       'this part of debug is directly in topology

            ' Stages are called from the last (switch traversal) back to the first (buffer write
            ' and route computation). Each stage runs across all routers before the next stage
            ' starts.
            For i = 0 To numNodes - 1       'completes the Switch Traversal phase. i.e. all flits in input buffers are moving to the output buffers
                TopNodes(i).router.SwitchTraversal()
            Next

            debugMsg(11, 0, 0, 0)

            For i = 0 To numNodes - 1       'completes the Switch Allocation. Multiple flits can request access to a given output channel and so arbitration is needed to grant access of each channel to only one flit and grant flit access. We use round robin arbitration
                TopNodes(i).router.SwitchAllocation()
            Next

            debugMsg(12, 0, 0, 0)

            For i = 0 To numNodes - 1       'if there are more than one VC, this will allow us to determine which VC has access to the switch allocator. Same round-robin policy as above. Each flit arbitrates for the VCs as it reaches the head of its queue
                TopNodes(i).router.VCallocation()
            Next

            debugMsg(13, 0, 0, 0)

            For i = 0 To numNodes - 1
                TopNodes(i).router.BufferWrite_RouteComp()
            Next

            debugMsg(14, 0, 0, 0)

            Return movingflits

        ElseIf TopNodes(0).router.pipelineType = 1 Then             'logic for if pipeline is set to be shift registers

            For i As Integer = 0 To numNodes - 1            'sends the flit to next node from the pipeline
                movingflits(i) = TopNodes(i).router.LinkTraversal()
                If Not movingflits(i) Is Nothing Then       'if there was actually a flit being sent and the flit is finished moving through the buffer
                    TopNodes(i).router.buffer(movingflits(i).currentBufferID).outputFlit()
                End If
            Next


            For i As Integer = 0 To numNodes - 1
                ' Shifting from the top down moves each entry before it is overwritten; going
                ' upward would copy one flit into every stage. pipelinestage needs at least
                ' numPipelineStages + 1 entries.
                For j As Integer = TopNodes(i).router.numPipelineStages - 1 To 0 Step -1    'moves all flits one index forward if possible
                    TopNodes(i).router.pipelinestage(j + 1) = TopNodes(i).router.pipelinestage(j)
                Next
                ' A new flit enters only while the buffers hold more flits than the pipeline does.
                ' Otherwise stage 0 is cleared, since after the shift it still holds the same flit
                ' as stage 1.
                If TopNodes(i).router.getAllBufferNumFlits > TopNodes(i).router.getTotalNumFlitsInPipeline Then    'pulls new flit into pipeline if possible
                    TopNodes(i).router.sendFlit()
                Else
                    TopNodes(i).router.pipelinestage(0) = Nothing
                End If

            Next

            Return movingflits
        Else
            MsgBox("ERROR: Router Pipeline type is neither 0 or 1 within Node.vb. Contact System Admin.")
        End If

        Return Nothing
    End Function

    'When a flit can't leave from a buffer, the buffer erases all prior information. This calls every router to clear the stored dropped flit information.
    Private Sub clear_droppedFlitInfo()

        ' These loops use My.Settings.NumNodes, so the setting must not exceed the node count
        ' passed to New.
        For i As Integer = 0 To My.Settings.NumNodes - 1
            TopNodes(i).router.clear_droppedFlitInfo()
        Next

    End Sub

    'When a flit can't leave from a buffer, the buffer erases all prior information. This calls every router to store the current flit information.
    Public Sub collect_droppedFlitInfo()

        For i As Integer = 0 To My.Settings.NumNodes - 1
            flowControl_string &= TopNodes(i).router.collect_droppedFlitInfo()
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when no router reports a free resource. It stops at the first router that
    ''' has one, and returns True for zero nodes.
    ''' </summary>
    Public Function checkForDeadlock()

        For i As Integer = 0 To My.Settings.NumNodes - 1
            If TopNodes(i).router.resourceAvailable Then
                Return False
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' msgIndex must be 0 to 14. Each message box blocks until it is closed, so stepping through a
    ''' cycle this way pauses the simulation.
    ''' </summary>
    Private Sub debugMsg(ByVal msgIndex As Integer, ByVal int1 As Integer, ByVal int2 As Integer, ByVal int3 As Integer)
        Dim msg(0 To 14) As String
        msg(0) = "2-1- node.incomingflit() called. (source: Topology.vb)"
        msg(1) = "2-2- node.incomingflit() finished. (source: Topology.vb)"
        msg(2) = "1-1- advanced_pipelinestage() called. (source: Topology.vb)"
        msg(3) = "1-2- advanced_pipelinestage() finished. (source: Topology.vb)"
        msg(4) = "1-3-TopNodes(" & int1 & ").buffer(" & int2 & ").Credit = TRUE, send credit through link" & int3 & ". (source: Topology.vb)"
        msg(5) = "1-4 -credit recieved by node" & int1 & ". (source: Topology.vb)"
        msg(6) = "1-5 -Flit recieved from pipeline for node" & int1 & " and sent toward link " & int2 & ". (source: Topology.vb)"
        msg(7) = "1-6.1 -Flit sent into link " & int1 & ". (source: Topology.vb)"
        msg(8) = "1-6.2 -Flit receached destination and left. (source: Topology.vb)"
        msg(9) = "1-7 -Link " & int1 & " sent flit toward node " & int2 & " and node.incomingflit() called. (source: Topology.vb)"
        msg(10) = "1-1-1 LinkTraversal finished for all nodes. (source: Topology.vb)"
        msg(11) = "1-1-2 SwitchTraversal finished for all nodes. (source: Topology.vb)"
        msg(12) = "1-1-3 SwitchAllocation finished for all nodes. (source: Topology.vb)"
        msg(13) = "1-1-4 VCallocation finished for all nodes. (source: Topology.vb)"
        msg(14) = "1-1-5 BufferWrite_RouteComp finished for all nodes. (source: Topology.vb)"

        If debug.flow_control_topology Then
            MsgBox(msg(msgIndex))
        End If
    End Sub
End Class
