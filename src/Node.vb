Public Class Node
    Public NodeID As Integer
    Public nodesize As Integer
    Private nodeLocation As Point
    Public router As Router
    Private flitsize As Integer
    Private flitbuffer As buffer
    Private debug As debug

    Public Sub New(ByVal id As Integer, ByVal buffersizeIN As Integer, ByVal buffertypeIN As Integer, ByVal numNodes As Integer, ByVal flowCntrlSel As Integer, ByVal topologySel As Integer, ByVal pipelineTypeIn As Integer, ByVal pipelinestages As Integer, ByVal linkLatencyIN As Integer, ByVal creditbasedON_in As Boolean, ByVal flitsizeIN As Integer)
        debug = New debug(numNodes)
        NodeID = id
        flitsize = flitsizeIN
        flitbuffer = New buffer(buffersizeIN, id, 0, debug, "node" + NodeID.ToString + "_newflitbuffer")

        ' Any nonzero setting turns on dynamic buffering here, but newFlit holds flits back only
        ' for setting 2.
        If My.Settings.inputBuffer_options <> 0 Then
            flitbuffer.dynamicBuffering = True
        End If

        debugMsg(0)
        'end debug code

        router = New Router(id, buffersizeIN, buffertypeIN, numNodes, flowCntrlSel, topologySel, pipelineTypeIn, pipelinestages, linkLatencyIN, creditbasedON_in)

        'debug code
        debugMsg(1)

    End Sub

    Public Sub newPacket(ByVal packet As Packet)
        'break packet down into flits, and place in flit buffer
        Dim numFlits As Integer
        Dim i As Integer

        ' A part-filled last flit still counts, so size 10 with flit size 4 gives 3 flits and size
        ' 2 gives 1.
        numFlits = CInt(Math.Ceiling(packet.size / flitsize))  'more flits than seq#
        For i = 0 To numFlits - 1
            ' A one-flit packet gets type 3; otherwise the first flit is type 0, the last type 2
            ' and any between them type 1.
            If (numFlits - 1) = 0 Then
                flitbuffer.inputFlit(New Flit(3, packet.packetID, 0, NodeID, packet.destination, packet.color, packet.initial_cycle))
            ElseIf i = 0 Then
                flitbuffer.inputFlit(New Flit(0, packet.packetID, 0, NodeID, packet.destination, packet.color, packet.initial_cycle))
            ElseIf i = (numFlits - 1) Then
                flitbuffer.inputFlit(New Flit(2, packet.packetID, i, NodeID, packet.destination, packet.color, packet.initial_cycle))
            Else
                flitbuffer.inputFlit(New Flit(1, packet.packetID, i, NodeID, packet.destination, packet.color, packet.initial_cycle))
            End If
        Next

    End Sub

    Public Sub newFlit(ByVal flit As Flit)
        'ad code for dynamic buffering only allowing to send if local port is free
        If My.Settings.inputBuffer_options = 2 And router.buffer(0).isFull() Then        'dynamic buffering option on
            flitbuffer.inputFlit(flit)
        Else
            router.incomingflit(flit, 0)
        End If

    End Sub

    Public Sub sendNextFlit()
        'creates the process which will use up one clock cycle
        If Not flitbuffer.isEmpty And Not router.buffer(0).isFull Then
            Dim nextFlit As Flit = flitbuffer.outputFlit
            router.incomingflit(nextFlit, 0)
        End If
    End Sub

    Private Sub debugMsg(ByVal msgIndex As Integer)
        ' Only indexes 0 and 1 are filled.
        Dim msg(2) As String
        msg(0) = "New() node.vb - entered code (source: Node.vb)"
        msg(1) = "New() node.vb - router created, new node complete. (source: Node.vb)"

        ' The message box is modal and blocks until it is closed.
        If debug.init_node(NodeID) Then MsgBox(msg(msgIndex))

    End Sub


End Class
