''' <summary>
''' Builds an n x n mesh: every node owns one link to its right and one below it, as in the torus,
''' but the last column and last row do not wrap around.
''' </summary>
Public Class Mesh
    Private numNodes As Integer  'total number of nodes (n x n)
    Private numLinks As Integer
    Public topologyform As TopologyForm
    Dim debug As debug

    Sub New(ByVal numNode As Integer, ByVal form As TopologyForm, ByVal nodeCords As Point(), ByVal buffersize As Integer, ByVal bufferType As Integer, ByVal FlowCntrlType As Integer, ByVal linkLatency As Integer, ByVal nodeLatency As Integer, ByVal routerPipelineType As Integer, ByVal routerPipelineStages As Integer, ByVal creditbasedON As Boolean, ByVal flitsize As Integer) 'nodeLatency is not implemented yet
        topologyform = form
        debug = New debug(numNode)
        debugMsg(0, 0, 0, 0)

        numNodes = numNode
        Dim n As Integer = Math.Sqrt(numNodes)
        ' n - 1 links in each row and in each column, e.g. 24 links for 16 nodes. Links
        ' 1..numLinks/2 are horizontal and the rest vertical; placeLink relies on this split.
        numLinks = 2 * n * (n - 1)

        Dim NodeSize As Integer = My.Settings.NodeSize
        Dim LinkSize As Integer = My.Settings.LinkSize

        For i = 0 To (numNodes - 1)
            form.topology.TopNodes(i) = New Node(i, buffersize, bufferType, numNodes, FlowCntrlType, 1, routerPipelineType, routerPipelineStages, linkLatency, creditbasedON, flitsize)
            debugMsg(1, i, 0, 0)
            'placing nodes
            With form.topology.TopNodes(i).router
                .Location = nodeCords(i)
                .Height = NodeSize
                .Width = NodeSize
                .Tag = i
            End With
            form.DrawingArea.Controls.Add(form.topology.TopNodes(i).router)
            AddHandler form.topology.TopNodes(i).router.NodePic.Click, AddressOf form.NodeClick_Event
            AddHandler form.topology.TopNodes(i).router.NodePic.MouseHover, AddressOf form.NodeHighlight_Event
            AddHandler form.topology.TopNodes(i).router.NodePic.MouseLeave, AddressOf form.NodeStopHighlight_Event
        Next

        ' Links are numbered in the order DrawingArea_Paint colours them: the horizontal links row
        ' by row, then the vertical links down each column.
        Dim linkNum As Integer = 1
        'HORIZONTAL LINKS, end A is the left node
        For row As Integer = 0 To n - 1
            For col As Integer = 0 To n - 2
                addLink(linkNum, row * n + col, "Right", row * n + col + 1, "Left", linkLatency, nodeCords, NodeSize, LinkSize)
                linkNum = linkNum + 1
            Next
        Next
        'VERTICAL LINKS, end A is the lower node and end B the upper one, as in the torus
        For col As Integer = 0 To n - 1
            For row As Integer = 0 To n - 2
                addLink(linkNum, (row + 1) * n + col, "Top", row * n + col, "Bottom", linkLatency, nodeCords, NodeSize, LinkSize)
                linkNum = linkNum + 1
            Next
        Next

        'CREATING THE ROUTER TABLES, CREDIT REGISTERS AND BUFFERS
        For j As Integer = 0 To numNodes - 1
            form.topology.TopNodes(j).router.initRouterTable(1)
            form.topology.TopNodes(j).router.initBuffers()
            For m_Link As Integer = 1 To numLinks
                ' Each link end gets the input buffer returned by the node it attaches to.
                If form.topology.TopLinks(m_Link).A = j Then
                    form.topology.TopLinks(m_Link).A_buffer = form.topology.TopNodes(j).router.setbufferConnect(m_Link)
                ElseIf form.topology.TopLinks(m_Link).B = j Then
                    form.topology.TopLinks(m_Link).B_buffer = form.topology.TopNodes(j).router.setbufferConnect(m_Link)
                End If
            Next
            form.topology.TopNodes(j).router.initCreditRegisters()
        Next
        debugMsg(3, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Joins node A to node B with link linkNum; dirA is the side of A the link leaves from.
    ''' </summary>
    Private Sub addLink(ByVal linkNum As Integer, ByVal nodeA As Integer, ByVal dirA As String, ByVal nodeB As Integer, ByVal dirB As String, ByVal linkLatency As Integer, ByVal nodeCords As Point(), ByVal nodeSize As Integer, ByVal linkSize As Integer)
        With topologyform.topology
            .TopNodes(nodeA).router.addLink(linkNum, dirA, nodeB)
            .TopNodes(nodeB).router.addLink(linkNum, dirB, nodeA)
            setConnection(.TopNodes(nodeA).router, dirA, linkNum)
            setConnection(.TopNodes(nodeB).router, dirB, linkNum)

            .TopLinks(linkNum) = New BasicLink(linkNum, nodeA, nodeB, linkLatency)
            .TopLinks(linkNum).Tag = linkNum
            placeLink(linkNum, nodeCords, nodeSize, linkSize)
            topologyform.DrawingArea.Controls.Add(.TopLinks(linkNum))
            AddHandler .TopLinks(linkNum).Click, AddressOf topologyform.LinkClick_Event
            AddHandler .TopLinks(linkNum).MouseHover, AddressOf topologyform.LinkHighlight_Event
            AddHandler .TopLinks(linkNum).MouseLeave, AddressOf topologyform.LinkStopHighlight_Event
        End With
        debugMsg(2, linkNum, nodeA, nodeB)
    End Sub

    'Connection0..3 hold the links on the Top, Right, Bottom and Left of a router
    Private Sub setConnection(ByVal router As Router, ByVal direction As String, ByVal linkNum As Integer)
        If direction = "Top" Then
            router.Connection0 = linkNum
        ElseIf direction = "Right" Then
            router.Connection1 = linkNum
        ElseIf direction = "Bottom" Then
            router.Connection2 = linkNum
        Else
            router.Connection3 = linkNum
        End If
    End Sub

    ''' <summary>
    ''' Puts the link control over the line DrawingArea_Paint draws: a horizontal link leaves the
    ''' right edge of its left node A, a vertical link the bottom edge of its upper node B.
    ''' </summary>
    Private Sub placeLink(ByVal linkNum As Integer, ByVal nodeCords As Point(), ByVal nodeSize As Integer, ByVal linkSize As Integer)
        With topologyform.topology.TopLinks(linkNum)
            If linkNum <= numLinks / 2 Then
                .Location = New Point(nodeCords(.A).X + nodeSize, nodeCords(.A).Y + nodeSize \ 2)
                .Height = 2
                .Width = linkSize
            Else
                .Location = New Point(nodeCords(.B).X + nodeSize \ 2, nodeCords(.B).Y + nodeSize)
                .Height = linkSize
                .Width = 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' The links are placed from the new node positions; newLinkCoords is laid out for a
    ''' network with two links per node and does not fit the mesh.
    ''' </summary>
    Public Sub updatePosition(ByVal newNodeSize As Integer, ByVal newLinkSize As Integer, ByVal newNodeCoords As Point(), ByVal newLinkCoords As Point())
        For i As Integer = 0 To numNodes - 1
            With topologyform.topology.TopNodes(i).router
                .Location = newNodeCoords(i)
                .Height = newNodeSize
                .Width = newNodeSize
            End With
        Next

        For linkNum As Integer = 1 To numLinks
            placeLink(linkNum, newNodeCoords, newNodeSize, newLinkSize)
        Next
    End Sub

    Public Overrides Function ToString() As String

        Dim temp As String
        temp = "The connections within the Mesh topology are as follows: " + vbNewLine

        For i As Integer = 0 To numNodes - 1
            temp = temp + topologyform.topology.TopNodes(i).router.ToString
        Next

        Return temp
    End Function

    Private Sub debugMsg(ByVal msgIndex As Integer, ByVal int1 As Integer, ByVal int2 As Integer, ByVal int3 As Integer)
        Dim msgArray(3) As String
        msgArray(0) = "Initialize Mesh: 1 : Loaded topology form and debug setting loaded. (source: Mesh.vb)"
        msgArray(1) = "Initialize Mesh: 2 : Node" & int1 & " has been created. (source: Mesh.vb)"
        msgArray(2) = "Initialize Mesh: 3 : Link " & int1 & " was created, connecting node " & int2 & " to node " & int3 & ". (source: Mesh.vb)"
        msgArray(3) = "Initialize Mesh: 4 : The routing tables, credit registers and buffers were instantiated for each node. (source: Mesh.vb)"

        If debug.init_mesh = True Then
            MsgBox(msgArray(msgIndex))
        End If
    End Sub
End Class
