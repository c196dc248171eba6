''' <summary>
''' Builds an n x n torus where every node owns one link to its right and one below it, with the
''' last column and last row wrapping back to the first.
''' </summary>
Public Class Torus
    Private numNodes As Integer  'Dimension of square network (n x n)
    Public flowControl_string As String
    Public topologyform As TopologyForm
    Dim debug As debug

    Sub New(ByVal numNode As Integer, ByVal form As TopologyForm, ByVal nodeCords As Point(), ByVal buffersize As Integer, ByVal bufferType As Integer, ByVal FlowCntrlType As Integer, ByVal linkLatency As Integer, ByVal nodeLatency As Integer, ByVal routerPipelineType As Integer, ByVal routerPipelineStages As Integer, ByVal creditbasedON As Boolean, ByVal flitsize As Integer) 'nodeLatency is not implemented yet
        topologyform = form
        debug = New debug(numNode)
        debugMsg(0, 0, 0, 0)
        Dim m_Link As Integer
        Dim j As Integer

        ' numNodes holds the total node count n*n, not n. It must be a perfect square so that
        ' row_size * col_size covers every node, e.g. 16 gives a 4 x 4 grid.
        numNodes = numNode 'creates a n X n torus network with (n X n is number of nodes)
        Dim numLinks As Integer    'number of links
        ' Two links per node, one rightward and one downward. Links 1..numNodes are horizontal and
        ' numNodes+1..2*numNodes are vertical; updatePosition relies on this split.
        numLinks = numNodes * 2

        Dim linkNum As Integer
        linkNum = 1

        Dim row_size As Integer
        Dim col_size As Integer
        row_size = Math.Sqrt(numNodes) '//row size is it 1 less?
        col_size = Math.Sqrt(numNodes)

        Dim LinkSize As Integer
        Dim NodeSize As Integer
        NodeSize = My.Settings.NodeSize
        LinkSize = My.Settings.LinkSize

        Dim thisNode As Integer
        Dim rightNode As Integer
        Dim lowerNode As Integer

        Dim baseX As Integer
        Dim baseY As Integer
        ' Centres the grid in the client area, e.g. width 800, NodeSize 40, LinkSize 20, col_size
        ' 4 gives 400 - (80 + 30) = 290.
        baseX = form.ClientSize.Width / 2 - (NodeSize * (col_size / 2) + LinkSize * ((col_size - 1) / 2))
        baseY = form.ClientSize.Height / 2 - (NodeSize * (col_size / 2) + LinkSize * ((col_size - 1) / 2))
        debugMsg(1, baseX, baseY, 0)
        For i = 0 To (numNodes - 1)
            ' nodeCords must hold at least numNodes points.
            form.topology.TopNodes(i) = New Node(i, buffersize, bufferType, numNodes, FlowCntrlType, 2, routerPipelineType, routerPipelineStages, linkLatency, creditbasedON, flitsize) '2 VCs to handle the deadlock
            debugMsg(2, i, 0, 0)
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
        debugMsg(3, 0, 0, 0)

        'Set the links for the topology



        'HORIZONTAL LINKS
        For x As Integer = 0 To row_size - 1
            For y As Integer = 0 To col_size - 1


                ' x is the row and y the column here, so nodes are numbered row by row.
                thisNode = y + (x * col_size)

                ' The last column wraps to the first node of the same row, e.g. in a 4 x 4 grid
                ' node 7 links right to node 4.
                If (y = col_size - 1) Then
                    rightNode = y + 1 + (x * col_size) - col_size
                Else
                    rightNode = y + 1 + (x * col_size)
                End If


                form.topology.TopNodes(thisNode).router.addLink(linkNum, "Right", rightNode) 'link between two nodes is always numbered in the left-to-right order, unless it is the wraparound link

                ' Both ends register the same link number, with opposite directions.
                form.topology.TopNodes(rightNode).router.addLink(linkNum, "Left", thisNode)
                form.topology.TopNodes(thisNode).router.Connection1 = linkNum      'Right
                form.topology.TopNodes(rightNode).router.Connection3 = linkNum     'Left

                form.topology.TopLinks(linkNum) = New BasicLink(linkNum, thisNode, rightNode, linkLatency)
                With form.topology.TopLinks(linkNum)
                    ' Column y, row x. With NodeSize 40, LinkSize 20, col_size 4 and linkNum 6, this
                    ' gives (baseX + 100, baseY + 80).
                    .Location = New Point(baseX + NodeSize + (((linkNum - 1) Mod col_size)) * (NodeSize + LinkSize), baseY + (NodeSize \ 2) + (((linkNum - 1) \ col_size)) * (NodeSize + linkSize))
                    .Height = 2
                    .Width = LinkSize
                    ' The wrap-around link lies on the top of the arc drawn over its row.
                    If (y = col_size - 1) Then .Bounds = New Rectangle(baseX + NodeSize \ 2, baseY - 5 + x * (NodeSize + LinkSize), (NodeSize + LinkSize) * (col_size - 1), 2)
                    .Tag = linkNum
                End With
                form.DrawingArea.Controls.Add(form.topology.TopLinks(linkNum))
                AddHandler form.topology.TopLinks(linkNum).Click, AddressOf form.LinkClick_Event
                AddHandler form.topology.TopLinks(linkNum).MouseHover, AddressOf form.LinkHighlight_Event
                AddHandler form.topology.TopLinks(linkNum).MouseLeave, AddressOf form.LinkStopHighlight_Event
                debugMsg(4, linkNum, thisNode, rightNode)
                linkNum = linkNum + 1
            Next
        Next
        debugMsg(5, 0, 0, 0)
        'VERTICAL LINKS

        m_Link = 0
        ' Here x is the column and y the row.
        For x As Integer = 0 To col_size - 1 '// y=0, y<=col_size , y++
            For y As Integer = 0 To row_size - 1 '//x=0, x <=row_size, x++

                thisNode = x + (y * col_size)

                ' The last row wraps to the node in the same column of row 0, e.g. in a 4 x 4 grid
                ' node 14 links to node 2.
                If (y = row_size - 1) Then
                    lowerNode = x
                Else
                    lowerNode = x + ((y + 1) * col_size)
                End If

                form.topology.TopNodes(lowerNode).router.addLink(linkNum, "Top", thisNode) 'top and bottom are wrong. Link numbered are always from top down
                form.topology.TopNodes(thisNode).router.addLink(linkNum, "Bottom", lowerNode)
                form.topology.TopNodes(lowerNode).router.Connection0 = linkNum     'Top
                form.topology.TopNodes(thisNode).router.Connection2 = linkNum      'Bottom
                ' End A is the lower node and end B the upper one.
                form.topology.TopLinks(linkNum) = New BasicLink(linkNum, lowerNode, thisNode, linkLatency)
                With form.topology.TopLinks(linkNum)
                    ' m_Link counts vertical links from 0 down each column, while linkNum continues
                    ' after the horizontal ones.
                    .Location = New Point(baseX + (NodeSize \ 2) + (m_Link \ col_size) * (NodeSize + linkSize), baseY + (NodeSize + (m_Link Mod col_size) * (NodeSize + linkSize)))
                    .Height = LinkSize
                    .Width = 2
                    ' The wrap-around link lies on the left of the arc drawn beside its column.
                    If (y = row_size - 1) Then .Bounds = New Rectangle(baseX - 5 + x * (NodeSize + LinkSize), baseY + NodeSize \ 2, 2, (NodeSize + LinkSize) * (row_size - 1))
                    .Tag = linkNum
                End With
                form.DrawingArea.Controls.Add(form.topology.TopLinks(linkNum))
                AddHandler form.topology.TopLinks(linkNum).Click, AddressOf form.LinkClick_Event
                AddHandler form.topology.TopLinks(linkNum).MouseHover, AddressOf form.LinkHighlight_Event
                AddHandler form.topology.TopLinks(linkNum).MouseLeave, AddressOf form.LinkStopHighlight_Event
                debugMsg(6, linkNum, thisNode, lowerNode)
                linkNum = linkNum + 1
                m_Link = m_Link + 1
            Next
        Next
        debugMsg(7, 0, 0, 0)

        'CREATING THE ROUTER TABLES, CREDIT REGISTERS AND BUFFERS
        For j = 0 To numNodes - 1
            form.topology.TopNodes(j).router.initRouterTable(2) '2 virtual channels to handle the dealock
            form.topology.TopNodes(j).router.initBuffers()

            'code to connect nodes to the correct input buffers, no outputbuffers
            '2 virtual channels
            For m_Link = 1 To numLinks
                ' Each link end gets the input buffer returned by the node it attaches to.
                If form.topology.TopLinks(m_Link).A = j Then
                    form.topology.TopLinks(m_Link).A_buffer = form.topology.TopNodes(j).router.setbufferConnect(m_Link)
                ElseIf form.topology.TopLinks(m_Link).B = j Then
                    form.topology.TopLinks(m_Link).B_buffer = form.topology.TopNodes(j).router.setbufferConnect(m_Link)
                End If
            Next
            form.topology.TopNodes(j).router.initCreditRegisters()
        Next
        debugMsg(8, 0, 0, 0)

    End Sub

    Public Sub updatePosition(ByVal newNodeSize As Integer, ByVal newLinkSize As Integer, ByVal newNodeCoords As Point(), ByVal newLinkCoords As Point())
        Dim numLinks As Integer
        numLinks = numNodes * 2

        For i As Integer = 0 To numNodes - 1
            With topologyform.topology.TopNodes(i).router
                .Location = newNodeCoords(i)
                .Height = newNodeSize
                .Width = newNodeSize
            End With
        Next

        ' newLinkCoords is 0-based while TopLinks starts at 1. Only the length is resized; the
        ' 2-pixel thickness is kept. Every n-th link wraps around and spans its row or column.
        Dim n As Integer = Math.Sqrt(numNodes)
        For i As Integer = 0 To numLinks - 1
            With topologyform.topology.TopLinks(i + 1)
                .Location = newLinkCoords(i)
                Dim length As Integer = If(i Mod n = n - 1, (newNodeSize + newLinkSize) * (n - 1), newLinkSize)
                If i < numLinks / 2 Then
                    .Width = length
                Else
                    .Height = length
                End If
            End With
        Next
    End Sub

    Public Overrides Function ToString() As String

        Dim temp As String
        temp = "The connections within the Torus topology are as follows: " + vbNewLine

        For i As Integer = 0 To numNodes - 1
            temp = temp + topologyform.topology.TopNodes(i).router.ToString
        Next

        Return temp
    End Function
    Private Sub debugMsg(ByVal msgIndex As Integer, ByVal int1 As Integer, ByVal int2 As Integer, ByVal int3 As Integer)
        ' Indices 0..8; any other msgIndex throws.
        Dim msgArray(8) As String
        msgArray(0) = "Initialize Torus: 1 : Loaded topology form and debug setting loaded. (source: Torus.vb)"
        msgArray(1) = "Initialize Torus: 2 : Base cordinates calculated as " & int1 & " and " & int2 & ". (source: Torus.vb)"
        msgArray(2) = "Initialize Torus: 3 : Node" & int1 & " has been created. (source: Torus.vb)"
        msgArray(3) = "Initialize Torus: 4 : Nodes were all created within topology.vb. (source: Torus.vb)"
        msgArray(4) = "Initialize Torus: 5 : Horizontal link " & int1 & " was created, connecting node " & int2 & " to node " & int3 & ". (source: Torus.vb)"
        msgArray(5) = "Initialize Torus: 6 : All horizontal links were created. (source: Torus.vb)"
        msgArray(6) = "Initialize Torus: 7 : Vertical link " & int1 & " was created, connecting node " & int2 & " to node " & int3 & ". (source: Torus.vb)"
        msgArray(7) = "Initialize Torus: 8 : All vertical links were created. (source: Torus.vb)"
        msgArray(8) = "Initialize Torus: 9 : The routing tables, credit registers and buffers were instantiated for each node. (source: Torus.vb)"

        ' MsgBox is modal, so with init_torus set, construction halts at every step until the box
        ' is closed.
        If debug.init_torus = True Then
            MsgBox(msgArray(msgIndex))
        End If
    End Sub
End Class
