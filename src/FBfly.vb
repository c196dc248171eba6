Public Class FBfly
    Private numNodes As Integer
    Public flowControl_string As String
    Public numFlits_leftNetwork As Integer
    Public total_cycles As Integer
    Public total_hops As Integer
    Public topologyform As TopologyForm
    Private debug As debug

    Public Sub New(ByVal numNode As Integer, ByVal form As TopologyForm, ByVal nodeCords() As Point, ByVal buffersize As Integer, ByVal bufferType As Integer, ByVal FlowCntrlType As Integer, ByVal linkLatency As Integer, ByVal nodeLatency As Integer, ByVal routerPipelineType As Integer, ByVal routerPipelineStages As Integer, ByVal creditbasedON As Boolean, ByVal flitsize As Integer)

        'set debug
        debug = New debug(numNode)
        ' debug must be assigned first, since debugMsg reads its flags.
        debugMsg(0, 0, 0, 0)

        'set the topologyform
        topologyform = form

        'set the number of nodes
        Me.numNodes = numNode

        ' Each of the n rows and n columns has n(n - 1)/2 links. With 16 nodes (n = 4) this is
        ' 4 * 6 * 2 = 48, and with 4 nodes 2 * 1 * 2 = 4. That equals the links Steps 1 and 2
        ' create, and this value bounds the link scan in Step 3.
        Dim numlinks As Integer = Math.Sqrt(numNodes) * (Math.Sqrt(numNodes) * (Math.Sqrt(numNodes) - 1) / 2) * 2

        'the first link starts at one
        Dim localLidIndex As Integer = 1

        ' Math.Sqrt returns a Double. Assigning it to an Integer rounds it, so the layout assumes
        ' numNodes is a perfect square.
        Dim column_size As Integer = Math.Sqrt(numNodes)

        Dim node1 As Integer
        Dim node2 As Integer
        Dim LegA As Integer
        Dim LegB As Integer

        Dim n As Integer = Math.Sqrt(numNodes)

        'Setup the drawing
        Dim nodeSize As Integer = My.Settings.NodeSize
        Dim linkSize As Integer = My.Settings.LinkSize

        ' Centres the n-by-n grid: half the width of n nodes and n - 1 links is taken from the
        ' middle of the form. Example: width 800, node 40, link 20, n 4 gives 400 - (80 + 30) =
        ' 290.
        Dim baseXCoord As Integer = form.ClientSize.Width / 2 - ((nodeSize * (n / 2)) + (linkSize * ((n - 1) / 2)))
        Dim baseYCoord As Integer = form.ClientSize.Height / 2 - ((nodeSize * (n / 2) + (linkSize * ((n - 1) / 2))))
        debugMsg(1, baseXCoord, baseYCoord, 0)

        'Step 0: Create the nodes
        For i = 0 To numNodes - 1
            'create the nodes
            form.topology.TopNodes(i) = New Node(i, buffersize, bufferType, numNodes, FlowCntrlType, 1, routerPipelineType, routerPipelineStages, linkLatency, creditbasedON, flitsize)
            debugMsg(2, i, 0, 0)

            With form.topology.TopNodes(i).router
                .Location = nodeCords(i)
                .Height = nodeSize
                .Width = nodeSize
                .Tag = i
            End With

            form.DrawingArea.Controls.Add(form.topology.TopNodes(i).router)

            AddHandler form.topology.TopNodes(i).router.NodePic.Click, AddressOf form.NodeClick_Event
            AddHandler form.topology.TopNodes(i).router.NodePic.MouseHover, AddressOf form.NodeHighlight_Event
            AddHandler form.topology.TopNodes(i).router.NodePic.MouseLeave, AddressOf form.NodeStopHighlight_Event
        Next
        debugMsg(3, 0, 0, 0)


        'Step 1.
        'Create the links across each row in the structure
        For i = 0 To column_size - 1
            ' Joins each node to every node to its right in the same row. For n = 4, row 0 gets
            ' 0-1, 0-2, 0-3, 1-2, 1-3, 2-3, which is 6 links per row.
            For x = 0 To column_size - 2
                For z = 0 To n - x - 2
                    'find Node1
                    node1 = x + i * column_size

                    'find Node2
                    node2 = x + 1 + (i * column_size) + z

                    'Add the bidirectional link, implemented as two loops
                    form.topology.TopNodes(node1).router.addLink(localLidIndex, "Right" & z, node2)
                    ' Both routers use the same link ID, and z numbers the port so that several
                    ' Right or Left links from one node keep distinct names.
                    form.topology.TopNodes(node2).router.addLink(localLidIndex, "Left" & z, node1)

                    'Add a link BasicLink with the information to save
                    'Add it as a single bidirectional, since double links are confusing when we label the graphic
                    form.topology.TopLinks(localLidIndex) = New BasicLink(localLidIndex, node1, node2, linkLatency)

                    'Now that c is created, position it appropriately
                    form.topology.TopLinks(localLidIndex).Tag = localLidIndex
                    placeLink(localLidIndex, nodeCords, nodeSize)

                    'Add it to the drawing area
                    form.DrawingArea.Controls.Add(form.topology.TopLinks(localLidIndex))

                    'Add click event handler
                    AddHandler form.topology.TopLinks(localLidIndex).Click, AddressOf form.LinkClick_Event
                    AddHandler form.topology.TopLinks(localLidIndex).MouseHover, AddressOf form.LinkHighlight_Event
                    AddHandler form.topology.TopLinks(localLidIndex).MouseLeave, AddressOf form.LinkStopHighlight_Event

                    debugMsg(4, localLidIndex, node1, node2)

                    'Update tracking variables
                    localLidIndex = localLidIndex + 1
                Next
            Next
        Next
        debugMsg(5, 0, 0, 0)

        'Step 2
        'Add the links across each column
        ' Same pattern down each column. LegA is row i and LegB is the row x + 1 below it. Link
        ' IDs continue after the last horizontal one.
        For z = 0 To column_size - 1
            For i = 0 To column_size - 2
                For x = 0 To n - i - 2
                    'find Node1
                    LegA = z + i * column_size

                    'find Node2
                    LegB = z + (i + 1) * column_size + x * column_size

                    'Add the bidirectional link, implemented as two individual links
                    form.topology.TopNodes(LegB).router.addLink(localLidIndex, "Top" & x, LegA)
                    ' The lower node gets the Top port. The BasicLink below stores the lower node
                    ' as A, the reverse of the row links.
                    form.topology.TopNodes(LegA).router.addLink(localLidIndex, "Bottom" & x, LegB)

                    'Add a link BasicLink with the information to save
                    form.topology.TopLinks(localLidIndex) = New BasicLink(localLidIndex, LegB, LegA, linkLatency)

                    'Now that c is created, position it appropriately
                    form.topology.TopLinks(localLidIndex).Tag = localLidIndex
                    placeLink(localLidIndex, nodeCords, nodeSize)

                    'Add it to the drawing area
                    form.DrawingArea.Controls.Add(form.topology.TopLinks(localLidIndex))

                    'Add click event handler
                    AddHandler form.topology.TopLinks(localLidIndex).Click, AddressOf form.LinkClick_Event
                    AddHandler form.topology.TopLinks(localLidIndex).MouseHover, AddressOf form.LinkHighlight_Event
                    AddHandler form.topology.TopLinks(localLidIndex).MouseLeave, AddressOf form.LinkStopHighlight_Event

                    debugMsg(6, localLidIndex, LegA, LegB)

                    'Update tracking variables
                    localLidIndex = localLidIndex + 1
                Next

            Next
        Next
        debugMsg(7, 0, 0, 0)

        'Step 3
        'Add the routing table for each router
        For nodeIndex = 0 To numNodes - 1
            'Create the router table
            'Topology, Mesh = 3
            form.topology.TopNodes(nodeIndex).router.initRouterTable(3)
            debugMsg(9, nodeIndex, 0, 0)

            'Create the Buffers
            form.topology.TopNodes(nodeIndex).router.initBuffers()
            debugMsg(10, nodeIndex, 0, 0)
            'Searches the top links for links that connect to this node, then sets the link 
            'to output into a buffer and gives the link information about which buffer to output to
            'when it arrives at the node
            For link = 1 To numlinks
                ' A link never joins a node to itself, so each pass sets only this node's end.
                ' Both A_buffer and B_buffer are set once both end nodes have been processed.
                If form.topology.TopLinks(link).A = nodeIndex Then
                    form.topology.TopLinks(link).A_buffer = form.topology.TopNodes(nodeIndex).router.setbufferConnect(link)
                ElseIf form.topology.TopLinks(link).B = nodeIndex Then
                    form.topology.TopLinks(link).B_buffer = form.topology.TopNodes(nodeIndex).router.setbufferConnect(link)
                End If
            Next
            debugMsg(11, nodeIndex, 0, 0)


            'Create the credit registers
            form.topology.TopNodes(nodeIndex).router.initCreditRegisters()
            debugMsg(12, nodeIndex, 0, 0)

        Next
        debugMsg(8, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Puts the link control over the line DrawingArea_Paint draws: a row link from the right
    ''' edge of its left node A to its right node B, a column link from the bottom edge of its
    ''' upper node B to its lower node A. Beyond 4 nodes the line is moved into the node by the
    ''' link's rank (nodes passed) and by whether the node it leaves sits at an odd place.
    ''' </summary>
    Private Sub placeLink(ByVal linkID As Integer, ByVal nodeCords() As Point, ByVal nodeSize As Integer)
        Dim n As Integer = Math.Sqrt(numNodes)
        With topologyform.topology.TopLinks(linkID)
            Dim horizontal As Boolean = (.A \ n = .B \ n)
            Dim flynode As Integer = If(horizontal, .A Mod n, .B \ n)
            Dim rank As Integer = If(horizontal, .B - .A, (.A - .B) \ n) - 1
            Dim offset As Integer = nodeSize \ 2                   'a 4-node network is drawn as a mesh
            If n > 2 Then
                Dim offset_mult As Integer = nodeSize \ (3 * (n - 2)) - 1
                offset = 5 + (offset_mult * (n - 1) + 1) * (flynode Mod 2) + rank * offset_mult
            End If
            If horizontal Then
                .Bounds = New Rectangle(nodeCords(.A).X + nodeSize, nodeCords(.A).Y + offset, nodeCords(.B).X - nodeCords(.A).X - nodeSize, 2)
            Else
                .Bounds = New Rectangle(nodeCords(.B).X + offset, nodeCords(.B).Y + nodeSize, 2, nodeCords(.A).Y - nodeCords(.B).Y - nodeSize)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The links are placed from the new node positions; newLinkCoords is laid out for a
    ''' network with two links per node and does not fit the flattened butterfly.
    ''' </summary>
    Public Sub updatePosition(ByVal newNodeSize As Integer, ByVal newLinkSize As Integer, ByVal newNodeCoords() As Point, ByVal newLinkCoords() As Point)
        'compute k, the number of links: n(n - 1)/2 in each of the n rows and n columns
        Dim k As Double = numNodes * (Math.Sqrt(numNodes) - 1)

        'update node sizes
        For i = 0 To numNodes - 1
            With topologyform.topology.TopNodes(i).router
                .Location = newNodeCoords(i)
                .Height = newNodeSize
                .Width = newNodeSize
            End With
        Next

        For x = 0 To k - 1
            placeLink(x + 1, newNodeCoords, newNodeSize)
        Next
    End Sub

    Public Overrides Function ToString() As String

        Dim str As String = "The connections within the Mesh topology are as follows: " & vbNewLine

        For i = 0 To numNodes - 1
            str = str & topologyform.topology.TopNodes(i).router.ToString
        Next

        Return str

    End Function

    ''' <summary>
    ''' Indices 0 to 8 report whole-topology steps when init_fbfly is set. Indices 9 to 12 are per
    ''' node and show only if init_node is also set for the node in int1.
    ''' </summary>
    Private Sub debugMsg(ByVal msgIndex As Integer, ByVal int1 As Integer, ByVal int2 As Integer, ByVal int3 As Integer)

        Dim debugMessages(12) As String
        debugMessages(0) = "Initialize FBfly: 1 : Topology form and debug setting loaded. (source: FBfly.vb)"
        debugMessages(1) = "Initialize FBfly: 2 : Base cordinates calculated as " & int1 & " and " & int2 & ". (source: FBfly.vb)"
        debugMessages(2) = "Initialize FBfly: 3 : Node" & int1 & " has been created. (source: FBfly.vb)"
        debugMessages(3) = "Initialize FBfly: 4 : Nodes were all created within topology.vb. (source: FBfly.vb)"
        debugMessages(4) = "Initialize FBfly: 5 : Horizontal link " & int1 & " was created, connecting node " & int2 & " to node " & int3 & ". (source: FBfly.vb)"
        debugMessages(5) = "Initialize FBfly: 6 : All horizontal links were created. (source: FBfly.vb)"
        debugMessages(6) = "Initialize FBfly: 7 : Vertical link " & int1 & " was created, connecting node " & int2 & " to node " & int3 & ". (source: FBfly.vb)"
        debugMessages(7) = "Initialize FBfly: 8 : All vertical links were created. (source: FBfly.vb)"
        debugMessages(8) = "Initialize FBfly: 9 : The routing tables, credit registers and buffers were instantiated for each node. (source: FBfly.vb)"

        debugMessages(9) = "Initialize FBfly node: " & int1 & "-1 : The routing table for node" & int1 & " has been created. (source: FBfly.vb)"
        debugMessages(10) = "Initialize FBfly node: " & int1 & "-2 : The buffers for node" & int1 & " has been created. (source: FBfly.vb)"
        debugMessages(11) = "Initialize FBfly node: " & int1 & "-3 : The links going to node" & int1 & " have been connected to the appropriate buffers. (source: FBfly.vb)"
        debugMessages(12) = "Initialize FBfly node: " & int1 & "-4 : The credit registers for node" & int1 & " has been created. (source: FBfly.vb)"
        If debug.init_fbfly And msgIndex < 9 Then
            MsgBox(debugMessages(msgIndex))
        ElseIf debug.init_fbfly And msgIndex > 8 Then
            If debug.init_node(int1) = True Then
                MsgBox(debugMessages(msgIndex))
            End If
        End If
    End Sub
End Class
