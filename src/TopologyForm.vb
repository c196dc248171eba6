''' <summary>
''' Form that lays out and paints the network and passes clicks and hovers on its router and link
''' controls to the handlers below.
''' </summary>
Public Class TopologyForm

    ''' <summary>
    ''' 0 is a bus, 1 a mesh, 2 a torus and 3 a flattened butterfly; 4 gets no node position.
    ''' </summary>
    Public Property topologysel As Integer
    ''' <summary>
    ''' Held as text and converted to a number at each use, so it must hold numeric text.
    ''' </summary>
    Public Property NumNodes As String
    Public Property nodeLatency As Integer
    Public Property linkLatency As Integer
    Public Property RouterPipelineType As Integer
    Public Property NumRouterStages As Integer
    Public creditbasedON As Boolean
    Public flitsize As Integer
    Public injectiontype As Integer
    Public Property buffersize As Integer
    Public Property bufferType As Integer
    Public Property flowcntrl_Sel As Integer

    Private _list As New List(Of Control)()
    Dim g As Graphics
    Dim flitID As Integer
    Dim clockcycle As Integer
    Public topology As Topology
    Public bus1 As SimpleBus
    Public mesh1 As Mesh
    Public torus1 As Torus
    Public fbfly1 As FBfly
    Dim initdone As Boolean
    Public bus1_previousState As SimpleBus
    Public topology_previousState As Topology
    Dim nodeCoordinates() As Point
    Dim flitsinNode() As Integer
    ''' <summary>
    ''' One colour array per node, plus a shared array at index NumNodes.
    ''' </summary>
    Dim flit_colors()() As SolidBrush
    Public debug As debug
    Dim colorBus As Boolean = False 'changes to true when a bus transmission is taking place
    ''' <summary>
    ''' 99 is the no-grant value set by colorGrantedNode_busNetwork.
    ''' </summary>
    Dim colorNode As Integer = 99
    Dim buslength As Integer
    Dim error_check As Integer        'number of debug messages since the last reset
    Dim pnt_eventarg As PaintEventArgs
    Dim Maxflit_colors As Integer = 0
    Dim msgbox_flag As Boolean = False


    ''' <summary>
    ''' Clears only the form's own surface; the network itself is painted by DrawingArea_Paint.
    ''' </summary>
    Private Sub TopologyForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If g IsNot Nothing Then g.Dispose()       'the surface made on the last paint
        g = Me.CreateGraphics()

        g.Clear(Color.White)


    End Sub
    'NOTE: collects all child controls of the container (recursively) into _list
    Sub GetChilds(ByVal container As Control)
        ' Appends without clearing, so entries from earlier calls stay in _list.
        For Each ctrl As Control In container.Controls
            _list.Add(ctrl)
            If ctrl.HasChildren Then GetChilds(ctrl)
        Next
    End Sub

    Private Sub ZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOut.Click

        'NOTE: added NodeSize property to app.settings
        My.Settings.NodeSize = My.Settings.NodeSize - 5
        ' Each click shifts both sizes by 5 pixels. They live in My.Settings, so every method that
        ' lays out the drawing reads the new values.
        My.Settings.LinkSize = My.Settings.LinkSize - 5


        GetChilds(Me)
        ' Positions are updated before Refresh so the repaint uses the new sizes.
        update_topologyControls()
        Refresh()


    End Sub

    Private Sub ZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomIn.Click
        'NOTE: when scale changes occur, all controls will need to be repainted

        My.Settings.NodeSize = My.Settings.NodeSize + 5
        My.Settings.LinkSize = My.Settings.LinkSize + 5

        GetChilds(Me)
        update_topologyControls()
        Refresh()

    End Sub

    ''' <summary>
    ''' Building on Load means calc_base sees the client size the form has when first shown.
    ''' </summary>
    Private Sub TopologyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        create_topologyControls()                                     ' call subroutine to build topology

    End Sub
    Private Sub create_topologyControls()
        Dim numLinks As Integer = 0

        Dim base As New Point  'Creating a point to define the base starting point for the topology
        Dim nodeSize As Integer
        Dim linkSize As Integer

        debug = New debug(NumNodes)

        nodeSize = My.Settings.NodeSize
        linkSize = My.Settings.LinkSize

        ' Both arrays get NumNodes + 1 slots. The extra slot of flit_colors, index NumNodes, holds
        ' the array built in load_num_flitperNode, and Preserve keeps earlier per-node colours
        ' over a reset.
        ReDim flitsinNode(NumNodes)      'initilization
        ReDim Preserve flit_colors(NumNodes) 'won't know the max number of "flits" until after initilization
        flitID = 0
        'creating link array
        If (topologysel = 1 Or topologysel = 3 And NumNodes = 4) = True Then 'for calculating the number of links in a mesh or FlatBlyFly topology
            ' And binds tighter than Or, so this reads topologysel = 1 Or (topologysel = 3 And
            ' NumNodes = 4). Example: a 16-node mesh gives 4 * 3 * 2 = 24 links.
            numLinks = CInt(Math.Sqrt(NumNodes) * (Math.Sqrt(NumNodes) - 1) * 2)
        ElseIf (topologysel = 2 Or NumNodes = 4) = True Then         'for calculating the number of links in a Torus topology
            ' Any 4-node network not caught above, a bus included, also lands here. Example: a
            ' 16-node torus gives 32 links, one right and one down per node.
            numLinks = CInt(NumNodes * 2)
        ElseIf (topologysel = 3) = True Then                         'for calculating number of links in a FBfly that isn't 4x4 network
            ' Each node links to every other node in its row and column, n(n - 1)/2 links in each
            ' of the n rows and n columns. Example: 16 nodes give 4 * 3 * 4 = 48, that is 6 links
            ' in each of 4 rows, doubled for the columns; 25 nodes give 100.
            numLinks = CInt(Math.Sqrt(NumNodes) * (Math.Sqrt(NumNodes) - 1) * Math.Sqrt(NumNodes))
        End If

        ' This local array shadows the field of the same name, so the field is not filled here.
        Dim nodeCoordinates(0 To NumNodes) As Point
        ' calc_base must run before findNodeCoordinates: for a bus it also sets buslength, which
        ' findNodeCoordinates reads to choose the one-row or two-row layout.
        base = calc_base()
        debugMsg(16)

        For i = 0 To (NumNodes - 1)
            nodeCoordinates(i) = findNodeCoordinates(i, base)
        Next
        debugMsg(17)
        ' In drawing-only mode no network is built and initdone stays False, so fill_in_node draws
        ' no flits.
        If debug.mode_DrawingOnly = False Then                           ' skip initilization if Drawing only debug mode is on
            If topologysel > 0 Then
                'creating a generic topology with nodes and links only,(not intended for initilization, just for lookup tables)
                topology = New Topology(NumNodes, numLinks, injectiontype)
            End If
            If topologysel = 0 Then                                       ' Creating/initializing (with links) the desired central bus netwrork
                bus1 = New SimpleBus(NumNodes, Me, nodeCoordinates, buffersize, flowcntrl_Sel, linkLatency, nodeLatency, RouterPipelineType, NumRouterStages)
                bus1_previousState = New SimpleBus(NumNodes, Me, nodeCoordinates, buffersize, flowcntrl_Sel, linkLatency, nodeLatency, RouterPipelineType, NumRouterStages)
            ElseIf topologysel = 1 Then                                   ' Creating/initializing (with links) the desired Mesh network 
                mesh1 = New Mesh(NumNodes, Me, nodeCoordinates, buffersize, bufferType, flowcntrl_Sel, linkLatency, nodeLatency, RouterPipelineType, NumRouterStages, creditbasedON, flitsize)
            ElseIf topologysel = 2 Then                                       ' Creating/initializing (with links) the desired Torus network 
                torus1 = New Torus(NumNodes, Me, nodeCoordinates, buffersize, bufferType, flowcntrl_Sel, linkLatency, nodeLatency, RouterPipelineType, NumRouterStages, creditbasedON, flitsize)
            ElseIf topologysel = 3 Then                                       ' Creating/initializing (with links) the desired Flatted butterfly
                fbfly1 = New FBfly(NumNodes, Me, nodeCoordinates, buffersize, bufferType, flowcntrl_Sel, linkLatency, nodeLatency, RouterPipelineType, NumRouterStages, creditbasedON, flitsize)
            Else
                MsgBox("ERROR: add topology controls options has not yet been added for selected Topology. (TopologyForm.vb)")
            End If
            ' Set even when the topology choice was not recognised.
            initdone = True                                                           ' allows drawing to take place (initialization finished)
        End If
    End Sub
    ''' <summary>
    ''' Recomputes positions after a zoom; only the mesh, torus and FBfly objects take the update.
    ''' </summary>
    Private Sub update_topologyControls()
        Dim base As New Point  'Creating a point to define the base starting point for the topology 
        Dim numlinks As Double
        Dim width As Integer
        Dim verticalLinkCount As Integer = 0
        Dim nodeSize As Integer
        Dim linkSize As Integer

        base = calc_base()

        ' Gives 2N link slots, half horizontal and half vertical; the array holds 2N + 1 points
        ' because VB bounds are inclusive.
        numlinks = NumNodes * 2                     ' because of the way the nodes are oriented, i don't need completely accurate # of links
        width = CInt(Math.Sqrt(NumNodes))   ' Number of nodes in a row

        'with the nodes, only NumNodes is correct to hold all nodes, for the link array - need to add more elements than the number of links to add for now

        Dim nodeCoordinates(0 To NumNodes) As Point
        Dim linkCoordinates(0 To numlinks) As Point 'not specific to all topologies, but should work for all

        nodeSize = My.Settings.NodeSize
        linkSize = My.Settings.LinkSize


        For i = 0 To (NumNodes - 1)
            nodeCoordinates(i) = findNodeCoordinates(i, base)
        Next

        verticalLinkCount = 0
        For i = 0 To (numlinks - 1)
            If i < numlinks \ 2 Then ' creating links as horizontal links
                ' Horizontal link i sits in column i Mod width and row i \ width. Example:
                ' nodeSize 30, linkSize 20, width 4 and i = 5 give X = base.X + 80 and Y = base.Y
                ' + 65. The last of each row wraps around, over the arc drawn above the row.
                linkCoordinates(i).X = CInt(base.X + nodeSize + ((i Mod width) * (nodeSize + linkSize)))
                linkCoordinates(i).Y = CInt(base.Y + (nodeSize \ 2) + ((i \ width) * (nodeSize + linkSize)))
                If i Mod width = width - 1 Then linkCoordinates(i) = New Point(base.X + nodeSize \ 2, base.Y - 5 + (i \ width) * (nodeSize + linkSize))
            Else                 'if greater than 1/2 the way thru the elements, create as vertical links
                ' verticalLinkCount counts vertical links from 0 down each column; the column is
                ' verticalLinkCount \ width and the row verticalLinkCount Mod width. The last of each
                ' column wraps around, over the arc drawn left of the column.
                linkCoordinates(i).X = base.X + (nodeSize \ 2) + ((verticalLinkCount \ width) * (nodeSize + linkSize))
                linkCoordinates(i).Y = base.Y + nodeSize + ((verticalLinkCount Mod width) * (nodeSize + linkSize))
                If verticalLinkCount Mod width = width - 1 Then linkCoordinates(i) = New Point(base.X - 5 + (verticalLinkCount \ width) * (nodeSize + linkSize), base.Y + nodeSize \ 2)
                verticalLinkCount += 1
            End If
        Next
        If topologysel = 1 Then
            mesh1.updatePosition(nodeSize, linkSize, nodeCoordinates, linkCoordinates)
        ElseIf topologysel = 2 Then
            torus1.updatePosition(nodeSize, linkSize, nodeCoordinates, linkCoordinates)
        ElseIf topologysel = 3 Then
            fbfly1.updatePosition(nodeSize, linkSize, nodeCoordinates, linkCoordinates)
        Else
            MsgBox("ERROR: The UPDATE topology controls sub has not yet been created for selected Topology. (TopologyForm.vb)")
        End If

    End Sub

    Public Sub reset_topology()

        'NOTE: accounting for dispose subroutine that must be called before re-creating the Topology as code may throw exception
        '       Advised to remove resources created prior to re-creating them
        GetChilds(Me)
        For Each ctrl As Control In _list
            If TypeOf ctrl Is Router Then
                ' Dispose also removes each control from its parent, so the old routers and links
                ' leave the form before create_topologyControls builds new ones.
                ctrl.Dispose()
            End If
            If TypeOf ctrl Is BasicLink Then
                ctrl.Dispose()
            End If
        Next

        create_topologyControls()

    End Sub

    Public Sub NodeClick_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim node As Router
        Dim parentform As MDIParent1

        ' sender is a child of the Router, so its parent is the node. The form must be an MDI
        ' child of MDIParent1 for the next assignment to succeed.
        node = sender.parent
        parentform = Me.MdiParent

        parentform.RoutingWindowOpen(node)


    End Sub

    Public Sub LinkClick_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim link As BasicLink

        link = CType(sender, BasicLink)
        'FOR TESTING ONLY
        MsgBox(link.ToString)

    End Sub

    Public Sub NodeHighlight_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim holder As PictureBox

        holder = CType(sender, PictureBox)

        ' The ring is drawn straight onto the control surface, not kept in Image, so any repaint
        ' of the box removes it.
        Using surface As Graphics = holder.CreateGraphics(), ringPen As New Pen(Brushes.Yellow, 3)
            surface.DrawEllipse(ringPen, holder.ClientRectangle)
        End Using
    End Sub
    Public Sub NodeStopHighlight_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim holder As PictureBox
        holder = CType(sender, PictureBox)
        ' Setting Image makes the box repaint, which clears the ring drawn by NodeHighlight_Event.
        holder.Image = Nothing
    End Sub

    Public Sub LinkHighlight_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim link As BasicLink
        link = CType(sender, BasicLink)
        link.BackColor = Color.Yellow

    End Sub

    Public Sub LinkStopHighlight_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim link As BasicLink
        link = CType(sender, BasicLink)
        link.BackColor = Color.Transparent

    End Sub

    Sub colorGrantedNode_busNetwork(ByVal nodeID As Integer, ByVal turnOnOff As Boolean)

        ' This only sets state; the red bus line and stub appear on the next paint of DrawingArea.
        If turnOnOff = True Then
            colorBus = True
            colorNode = nodeID
        Else
            colorBus = False
            colorNode = 99
        End If


    End Sub

    ''' <summary>
    ''' Returns the top-left point that centres the drawing in the client area. With no As clause
    ''' the result is an Object holding a Point.
    ''' </summary>
    Private Function calc_base()
        Dim xbase As Integer
        Dim ybase As Integer
        Dim nodeSize As Integer
        Dim linkSize As Integer

        nodeSize = My.Settings.NodeSize
        linkSize = My.Settings.LinkSize
        Dim width As Integer = CInt(Math.Sqrt(NumNodes))

        If topologysel = 0 Then
            ' buslength is stored for findNodeCoordinates and DrawingArea_Paint. Example: 8 nodes,
            ' nodeSize 30 and linkSize 20 give 240 + 140 = 380, wider than a 328-pixel form, so
            ' the bus is split into two rows.
            buslength = (nodeSize * NumNodes) + linkSize * (NumNodes - 1)
            If buslength < Me.ClientSize.Width Then
                xbase = CInt((Me.ClientSize.Width / 2) - (((nodeSize * (NumNodes / 2))) + (linkSize * (NumNodes - 1) / 2)))
                ybase = CInt(Me.ClientSize.Height / 2)
            Else
                ' In the two-row layout each row is half as long, so the N / 4 terms centre half
                ' the bus, and the base is raised to leave room for the second row.
                xbase = CInt((Me.ClientSize.Width / 2) - (((nodeSize * (NumNodes / 4))) + (linkSize * (NumNodes - 1) / 4)))
                ybase = CInt(Me.ClientSize.Height / 2 - (nodeSize + linkSize))
            End If
        Else
            ' Centres width nodes with width - 1 gaps. Example: client width 328, 16 nodes,
            ' nodeSize 30 and linkSize 20 give 164 - (60 + 30) = 74.
            xbase = CInt((Me.ClientSize.Width / 2) - (((nodeSize * (width / 2))) + (linkSize * ((width - 1) / 2))))
            ybase = CInt((Me.ClientSize.Height / 2) - (((nodeSize * (width / 2))) + (linkSize * ((width - 1) / 2))))
        End If

        Dim base As New Point(xbase, ybase)
        Return base

    End Function
    Private Function findNodeCoordinates(ByVal nodeID As Integer, ByVal base As Point) As Point
        Dim width As Integer
        Dim nodeCoordinate As Point


        ' CInt rounds the root, so the 2D layouts expect a square node count; 10 nodes give width
        ' 3, and node 9 starts a fourth row.
        width = CInt(Math.Sqrt(NumNodes))                       'calculating the width or number of nodes in a "row" for 2d topologies

        nodeCoordinate = New Point(0, 0)

        Dim halfNumNodes As Integer



        ' Example: 7 nodes give 4, so the first row holds nodes 0 to 3 and node 5 sits in column 1
        ' of the second row.
        halfNumNodes = CInt(Math.Ceiling(NumNodes / 2))


        'temp variables set with strictly counting numbers rather than using NumNodes such that
        'when i change NumNodes for debugging it has no impact on node/link size and location settings
        Dim nodeSize As Integer = My.Settings.NodeSize
        Dim linkSize As Integer = My.Settings.LinkSize
        If topologysel = 0 Then
            If buslength < Me.ClientSize.Width Then
                nodeCoordinate.X = base.X + (nodeID * (nodeSize + linkSize))
                nodeCoordinate.Y = base.Y
            Else                                                                                     'if bus is not fit within the form, alternate bus is drawn
                'bus drawn down
                nodeCoordinate.X = base.X + ((nodeID Mod halfNumNodes) * (nodeSize + linkSize))
                ' The second row sits nodeSize + 2 * linkSize lower, leaving a linkSize gap on
                ' each side of the bus line.
                nodeCoordinate.Y = base.Y + ((nodeID \ halfNumNodes) * (nodeSize + (2 * linkSize)))
            End If
        Else
            If topologysel = 4 Then                'currently a non-used "topology"
                GoTo skip                          ' no position is calculated for it
            End If

            ' Row-major order: node 6 in a 4-wide grid is column 2, row 1.
            nodeCoordinate.X = base.X + ((nodeID Mod width) * (nodeSize + linkSize))
            nodeCoordinate.Y = base.Y + ((nodeID \ width) * (nodeSize + linkSize))
        End If
skip:
        Return nodeCoordinate

    End Function
    Sub load_num_flitperNode()
        Dim colors As Integer = 0
        For i = 0 To NumNodes - 1
            If topologysel > 0 Then
                ' For topologysel above 0 the count comes from topology, not from mesh1, torus1 or
                ' fbfly1.
                flitsinNode(i) = CInt(topology.TopNodes(i).router.getAllBufferNumFlits)
            ElseIf topologysel = 0 Then
                flitsinNode(i) = CInt(bus1.busNode(i).getAllBufferNumFlits)
            End If
            ' Maxflit_colors is only ever raised, so the shared colour array keeps the largest
            ' count seen.
            If Maxflit_colors < flitsinNode(i) Then
                Maxflit_colors = flitsinNode(i)
            End If
        Next
        ' Holds Maxflit_colors + 1 empty entries.
        Dim allColors(Maxflit_colors) As SolidBrush

        flit_colors(NumNodes) = allColors  ' for array column of all random colors
    End Sub

    Sub load_flitcolors(ByVal nodeID As Integer)
        If topologysel > 0 Then
            flit_colors(nodeID) = topology.TopNodes(nodeID).router.getAllFlitColors
            debugMsg(19)
        ElseIf topologysel = 0 Then
            flit_colors(nodeID) = bus1.busNode(nodeID).getAllFlitColors
            debugMsg(18)
        End If
        ' One message per empty slot, so a node with many gaps raises many boxes.
        For i = 0 To (flit_colors(nodeID).Length - 1)
            If flit_colors(nodeID)(i) Is Nothing Then                   ' code that throws a message if there is a problem trying to fill in the color array
                MsgBox("ERROR: [TopologyForm] flitcolors() array did not fill completely for node" & nodeID & "!")
            End If
        Next
    End Sub

    Private Sub DrawingArea_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DrawingArea.Paint
        Dim linePen As New Pen(Color.Black, 2)
        Dim redPen As New Pen(Color.Red, 2)
        Dim pointA As Point
        Dim pointB As Point
        Dim templinkcolor As Color
        Dim nodeCoordinate As Point

        Dim numLinksy As Integer
        Dim rowCount As Integer
        Dim lastLinkIndex As Integer
        Dim width As Integer
        Dim linkSize As Integer
        Dim nodeSize As Integer
        Dim base As Point
        Dim nodemagnitude As Integer
        Dim step_mag As Integer
        Dim linkcolorID As Integer                             ' value used as linkID as to color specific link

        pnt_eventarg = e
        width = CInt(Math.Sqrt(NumNodes))                       'calculating the number of nodes in a row (square NoC)

        Dim halfNumNodes As Integer = 0
        halfNumNodes = CInt(Math.Ceiling(NumNodes / 2))
        nodeCoordinate = New Point(0, 0)

        base = calc_base()
        Dim xbase As Integer = base.X
        Dim ybase As Integer = base.Y

        nodeSize = My.Settings.NodeSize
        linkSize = My.Settings.LinkSize

        debugMsg(0)
        ' Draw nodes based on formula for calculating end points saved to nodeCoordinate
        For i = 0 To (NumNodes - 1)
            nodeCoordinate = findNodeCoordinates(i, base)
            debugMsg(13)
            e.Graphics.DrawEllipse(linePen, nodeCoordinate.X, nodeCoordinate.Y, nodeSize, nodeSize)  'draw node
            debugMsg(14)
            fill_in_node(i, nodeCoordinate, e)
            debugMsg(15)
            e.Graphics.DrawString(CStr(i), SystemFonts.MenuFont, Brushes.Black, nodeCoordinate.X + 5, nodeCoordinate.Y)
        Next
        debugMsg(1)
        'draw parallel bus
        If topologysel = 0 Then
            debugMsg(2)
            pointA.X = xbase
            pointA.Y = ybase + nodeSize + linkSize
            ' The bus line lies one linkSize below the bottom of the first row of nodes.
            If buslength < Me.ClientSize.Width Then
                pointB.X = (CInt((xbase + ((NumNodes - 1) * (nodeSize + linkSize))) + nodeSize))
            Else
                pointB.X = CInt((xbase + (((NumNodes - 1) / 2) * (nodeSize + linkSize))) + nodeSize)
            End If
            debugMsg(3)
            If colorBus = True Then
                e.Graphics.DrawLine(redPen, pointA.X, pointA.Y, pointB.X, pointA.Y)
            Else
                e.Graphics.DrawLine(linePen, pointA.X, pointA.Y, pointB.X, pointA.Y)
            End If
            debugMsg(4)
            ' draw stubby links corresponding to bus nodes
            For i = 0 To (NumNodes - 1)
                ' And binds tighter than Or: every node of a one-row bus and the first-row nodes
                ' of a two-row bus take the first branch.
                If buslength >= Me.ClientSize.Width And i <= halfNumNodes - 1 Or buslength < Me.ClientSize.Width Then
                    pointA.X = CInt(xbase + (i * (nodeSize + linkSize)) + (nodeSize / 2))
                    pointB.Y = ybase + nodeSize
                Else
                    pointA.X = CInt(xbase + ((i Mod halfNumNodes) * (nodeSize + linkSize)) + (nodeSize / 2))
                    ' Second-row stubs start at the top of the second row and rise to the bus
                    ' line.
                    pointB.Y = ybase + nodeSize + 2 * linkSize
                End If
                If i = colorNode Then
                    e.Graphics.DrawLine(redPen, pointA.X, pointB.Y, pointA.X, pointA.Y)
                Else
                    e.Graphics.DrawLine(linePen, pointA.X, pointB.Y, pointA.X, pointA.Y)
                End If
            Next
            debugMsg(5)
        End If

        ' link numbering/identifier
        linkcolorID = 1

        numLinksy = CInt(Math.Sqrt(NumNodes)) 'number of links per row/column - the link array will by mapped as such: 
        'annotating the array the first N links will be the first row, then the first N links in the first column, so on...
        'in other words, the first N link, from left link to right link, are the top most links
        rowCount = numLinksy
        nodemagnitude = (nodeSize + linkSize) * (width - 1)                  ' distance in pixels between nodes from accross the NoC

        'calculation for plotting links for Mesh, Torus, and 4x4 Flatted Butterfly only
        If topologysel = 1 Or topologysel = 2 Or (topologysel = 3 And NumNodes = 4) Then
            debugMsg(6)
            ' A mesh and a 4-node FBfly have width - 1 links per row. A torus has width, the last
            ' being the wrap-around arc. Example: width 4 gives 12 horizontal links for a mesh and
            ' 16 for a torus.
            If topologysel = 1 Or topologysel = 3 Then
                lastLinkIndex = rowCount - 2
            Else
                lastLinkIndex = rowCount - 1
            End If

            Dim countx As Integer = 0
            Dim county As Integer = 0

            'code for plotting horizontal links
            debugMsg(7)
            For i = 0 To (numLinksy - 1)
                For j = 0 To (lastLinkIndex)
                    templinkcolor = colorLink(linkcolorID)          ' call function colorLink for each link color

                    linePen.Color = templinkcolor

                    debugMsg(20)     ' debug message, code must have successfully called colorlink()

                    If j = rowCount - 1 Then
                        ' The arc spans from the centre of the first node across nodemagnitude and
                        ' uses the upper half of a 10-pixel-high ellipse, so the wrap link bows
                        ' above its row; county picks the row.
                        e.Graphics.DrawArc(linePen, New Rectangle(xbase + (nodeSize \ 2), ybase - (5) + (county Mod width) * (nodeSize + linkSize), nodemagnitude, 10), 180, 180)
                        debugMsg(22)
                        county = county + 1
                    Else
                        ' countx counts straight links only, so the column is countx Mod (width -
                        ' 1) and the row countx \ (width - 1). Example: width 4 and countx 4 give
                        ' column 1, row 1.
                        pointA.X = xbase + nodeSize + ((countx Mod (width - 1)) * (nodeSize + linkSize))
                        pointA.Y = ybase + (nodeSize \ 2) + ((countx \ (width - 1)) * (nodeSize + linkSize))
                        pointB.X = xbase + (nodeSize + linkSize) + ((countx Mod (width - 1)) * (nodeSize + linkSize))
                        e.Graphics.DrawLine(linePen, pointA.X, pointA.Y, pointB.X, pointA.Y)
                        debugMsg(24)
                        If debug.mode_labelLinks Then                       '   print a label for the link
                            e.Graphics.DrawString(CStr(linkcolorID), SystemFonts.DefaultFont, Brushes.Black, CSng(pointA.X + (linkSize / 2)), pointA.Y)
                        End If
                        countx = countx + 1
                    End If

                    linkcolorID = linkcolorID + 1
                Next
            Next
            debugMsg(8)
            'code for plotting vertical links
            countx = 0
            county = 0
            For i = 0 To (rowCount - 1)
                For j = 0 To (lastLinkIndex)
                    templinkcolor = colorLink(linkcolorID)          ' call function colorLink for each link color

                    linePen.Color = templinkcolor
                    debugMsg(21)

                    If j = numLinksy - 1 Then
                        ' Start 90 with sweep 180 draws the left half of a 10-pixel-wide ellipse,
                        ' so the wrap link bows left of its column.
                        e.Graphics.DrawArc(linePen, New Rectangle(xbase - 5 + ((county Mod width) * (nodeSize + linkSize)), ybase + (nodeSize \ 2), 10, nodemagnitude), 90, 180)
                        debugMsg(23)
                        county = county + 1
                    Else
                        ' Vertical links are numbered down each column, so here countx \ (width -
                        ' 1) is the column and countx Mod (width - 1) the step within it.
                        pointA.X = xbase + (nodeSize \ 2) + ((countx \ (width - 1)) * (nodeSize + linkSize))
                        pointA.Y = ybase + nodeSize + ((countx Mod (width - 1)) * (nodeSize + linkSize))
                        pointB.Y = ybase + (nodeSize + linkSize) + ((countx Mod (width - 1)) * (nodeSize + linkSize))
                        e.Graphics.DrawLine(linePen, pointA.X, pointA.Y, pointA.X, pointB.Y)
                        debugMsg(25)
                        If debug.mode_labelLinks Then                       '   print a label for the link
                            e.Graphics.DrawString(CStr(linkcolorID), SystemFonts.DefaultFont, Brushes.Black, pointA.X, CSng(pointA.Y + (linkSize / 2)))
                        End If
                        countx = countx + 1
                    End If

                    linkcolorID = linkcolorID + 1
                Next
            Next
            debugMsg(9)
        End If

        'code for plotting links for unit machine (num nodes greater than 4) Flatted Butteryfly
        If topologysel = 3 And NumNodes <> 4 Then
            debugMsg(10)
            Dim FBly_offset As Integer                              'calculated offset for each of the flies in "stages"
            Dim offset_mult As Integer                              'spacing between the links leaving the same node

            'offset for interior nodes
            offset_mult = nodeSize \ (3 * (width - 2)) - 1

            'every node is linked to each node after it in the same row (horizontal) or column (vertical);
            'links from odd nodes are shifted so that they do not overlap the links from even nodes

            'code for plotting horizontal links 
            For stagecnt = 0 To (width - 1)
                For flynode = 0 To (width - 1)
                    ' Node flynode links to every later node in its row, width - flynode - 1
                    ' links. Example: width 4 gives 3 + 2 + 1 = 6 links per row.
                    For rank = 0 To (width - flynode - 2)
                        ' Even nodes start 5 pixels in, and odd nodes are shifted past the whole
                        ' stack of an even node. Example: offset_mult 4 and width 4 give 5 for
                        ' even and 5 + 13 = 18 for odd.
                        FBly_offset = 5 + (offset_mult * (width - 1) + 1) * (flynode Mod 2)
                        ' The link runs from the right edge of node flynode to the left edge of
                        ' node flynode + rank + 1. Example: nodeSize 30, linkSize 20 and rank 1
                        ' give 100 - 30 = 70 pixels.
                        step_mag = (nodeSize + linkSize) * (rank + 1) - (nodeSize)

                        ' Note: calculating start and end coordinates for horizontal link
                        pointA.X = xbase + nodeSize + (flynode * (nodeSize + linkSize))  'start-x of the link

                        pointA.Y = ybase + FBly_offset + (rank * offset_mult) + ((stagecnt Mod width) * (nodeSize + linkSize))

                        pointB.X = xbase + nodeSize + step_mag + (flynode * (nodeSize + linkSize))

                        e.Graphics.DrawLine(linePen, pointA.X, pointA.Y, pointB.X, pointA.Y)

                        debugMsg(26)
                        If debug.mode_labelLinks Then                       '   print a label for the link
                            e.Graphics.DrawString(CStr(linkcolorID), SystemFonts.DefaultFont, Brushes.Black, CSng(pointA.X + (step_mag / 2)), pointA.Y)
                        End If

                        linkcolorID = linkcolorID + 1
                    Next
                Next
            Next

            debugMsg(11)

            'vertical link code for FBfly only code for an FBfly with more then 4 nodes
            For stagecnt = 0 To (width - 1)
                For flynode = 0 To (width - 1)
                    For rank = 0 To (width - flynode - 2)
                        FBly_offset = 5 + (offset_mult * (width - 1) + 1) * (flynode Mod 2)
                        step_mag = (nodeSize + linkSize) * (rank + 1) - (nodeSize)

                        ' Note: calculating start and end coordinates for vertical link
                        pointA.X = xbase + FBly_offset + (rank * offset_mult) + (stagecnt * (nodeSize + linkSize))        'start-x
                        pointA.Y = ybase + nodeSize + ((flynode Mod width) * (nodeSize + linkSize))                    'start-y
                        pointB.Y = ybase + nodeSize + step_mag + (flynode * (nodeSize + linkSize))                     'end-y

                        e.Graphics.DrawLine(linePen, pointA.X, pointA.Y, pointA.X, pointB.Y)
                        debugMsg(27)
                        If debug.mode_labelLinks Then                       '   print a label for the link
                            e.Graphics.DrawString(CStr(linkcolorID), SystemFonts.DefaultFont, Brushes.Black, pointA.X, CSng(pointA.Y + (step_mag / 2)))
                        End If

                        linkcolorID = linkcolorID + 1
                    Next
                Next
            Next
            debugMsg(12)
        End If
        If error_check > 25 Then                ' resets the debug message counter after a report
            debugMsg(28)
            error_check = 0
        End If
        linePen.Dispose()
        redPen.Dispose()


        'Mesh calculations:
        'mesh links are a straight line between 2 nodes, the number of links in rows and columns is
        ' 2sqrt(N)(sqrt(N)-1) where N is the total number of nodes

        'Torus calculations:
        'torus links connecting each node 2 links for each node 2N, the wrap-around links are drawn as arcs
    End Sub
    Private Sub fill_in_node(ByVal nodeID As Integer, ByVal nodeCoord As Point, ByVal e As PaintEventArgs)
        Dim offset As Integer = 10      'the first row of flits; each full row moves the next down by 10
        ' This check here makes sure nothing is getting filled in before initialization finishes
        ' Once initialization is completed this routine is called each time the form is painted/repainted
        If debug.mode_DrawingOnly = False And initdone = True Then

            Dim numSize As Integer
            ' load_num_flitperNode and load_flitcolors must have run first, and
            ' flit_colors(nodeID) must hold at least numSize entries.
            numSize = flitsinNode(nodeID)                           ' gets number of FIFO records that exist in nodeID
            Dim nodeSize As Integer
            Dim linkSize As Integer

            nodeSize = My.Settings.NodeSize
            linkSize = My.Settings.LinkSize

            If numSize > 0 Then
                For i = 0 To (numSize - 1)
                    If (10 * (i + 1)) > nodeSize And offset = 10 Then
                        offset = 20
                    ElseIf (10 * (i + 1)) > nodeSize * 2 And offset = 20 Then
                        offset = 30
                    End If
                    If Not flit_colors(nodeID)(i) Is Nothing Then
                        ' NodeID given nodecoord is used to place small circle in node for each entry in FIFO n
                        e.Graphics.DrawEllipse(Pens.Black, nodeCoord.X + ((10 * (i + 1)) Mod nodeSize), nodeCoord.Y + 5 + (offset), 8, 8)
                        e.Graphics.FillEllipse(flit_colors(nodeID)(i), nodeCoord.X + ((10 * (i + 1)) Mod nodeSize), nodeCoord.Y + 5 + (offset), 8, 8)
                    Else
                        MsgBox("ERROR: [TopologyForm] Function fill_in_node was not able to find the flit color for node" & nodeID)
                    End If
                Next

            End If

        End If

    End Sub

    Private Function colorLink(ByVal linkID As Integer)
        Dim numLinkflits As Integer = 0
        Dim colorvar As Color
        'This function takes the link ID, reads the number of flits currently
        'on that link and returns the matching color (black when the link is empty)
        If topologysel > 0 And debug.mode_DrawingOnly = False Then
            ' linkID indexes TopLinks directly, with no offset.
            numLinkflits = CInt(topology.TopLinks(linkID).getNumFlits)
        End If

        ' Bus networks and drawing-only mode never read a link, so they keep a count of 0 and draw
        ' black. Counts above 2 match no branch and return the default Color value.
        If numLinkflits = 0 Then
            colorvar = Color.Black
        ElseIf numLinkflits = 1 Then
            colorvar = Color.Red
        ElseIf numLinkflits = 2 Then
            colorvar = Color.Orange
        End If
        Return colorvar


    End Function

    ''' <summary>
    ''' debug must exist before the first call; create_topologyControls creates it before its first
    ''' message.
    ''' </summary>
    Private Sub debugMsg(ByVal msgIndex As Integer)

        Dim msgArray(28) As String

        ' Every call counts toward error_check, whether or not a message shows.
        error_check += 1
        msgArray(0) = "Drawing: 1 : Begin DrawingArea_Paint (source: TopologyForm.vb)"
        msgArray(1) = "Drawing: 2 : Nodes drawn and filled in. (source: TopologyForm.vb)"
        msgArray(2) = "Drawing: 3 : Bus selected. (source: TopologyForm.vb)"
        msgArray(3) = "Drawing: 4 : Bus coordinates calculated. (source: TopologyForm.vb)"
        msgArray(4) = "Drawing: 5 : Bus drawn. (source: TopologyForm.vb)"
        msgArray(5) = "Drawing: 6 : Connecting links drawn. (source: TopologyForm.vb)"
        msgArray(6) = "Drawing: 3 : Mesh, Torus, or 4-node FBfly code selected. (source: TopologyForm.vb)"
        msgArray(7) = "Drawing: 4 : Loop count set, about to enter link drawing code. (source: TopologyForm.vb)"
        msgArray(8) = "Drawing: 5 : Horizontal links drawn. (source: TopologyForm.vb)"
        msgArray(9) = "Drawing: 6 : Vertical links drawn. (source: TopologyForm.vb)"
        msgArray(10) = "Drawing: 3 : Flattened Butterfly (nodes > 4) code entered. (source: TopologyForm.vb)"
        msgArray(11) = "Drawing: 4 : FBfly horizontal links drawn. (source: TopologyForm.vb)"
        msgArray(12) = "Drawing: 5 : FBfly vertical links drawn. (source: TopologyForm.vb)"
        msgArray(13) = "Drawing: 1-1 : Nodes coordinates have been calculated. (source: Topology.vb)"
        msgArray(14) = "Drawing: 1-2 : Nodes have been drawn. (source: Topology.vb)"
        msgArray(15) = "Drawing: 1-3 : Nodes filled in with color depending on number of packets in each. (source: Topology.vb)"
        msgArray(20) = "Drawing: 4-1 : Horizontal link color found. (source: Topology.vb)"
        msgArray(21) = "Drawing: 5-1 : Vertical link color found. (source: Topology.vb)"
        msgArray(22) = "Drawing: 4-3 : Horizontal curved link drawn for Torus network. (source: Topology.vb)"
        msgArray(23) = "Drawing: 5-3 : Vertical curved link drawn for Torus network. (source: Topology.vb)"
        msgArray(24) = "Drawing: 4-2 : Horizontal link drawn. (source: Topology.vb)"
        msgArray(25) = "Drawing: 5-2 : Vertical link drawn. (source: Topology.vb)"
        msgArray(26) = "Drawing: 3-1 : Horizontal link drawn for Flattened Butterfly. (source: Topology.vb)"
        msgArray(27) = "Drawing: 4-1 : Vertical link drawn for Flattened Butterfly. (source: Topology.vb)"

        msgArray(16) = "Initilization: 1 : Base of topology coordinates calculated. (source: Topology.vb)"
        msgArray(17) = "Initilization: 2 : Node coordinates calculated and saved to array. (source: Topology.vb)"
        msgArray(18) = "Drawing: 1-2.1 : Number of flits in the busNodes have been calculated. (source: Topology.vb)"
        msgArray(19) = "Drawing: 1-2.1 : Number of flits in the topologyNodes have been calculated. (source: Topology.vb)"

        'display all drawing related messages
        If debug.drawing_topForm_toplevel = True And msgIndex < 13 Then
            MsgBox(msgArray(msgIndex))
        ElseIf debug.drawing_topForm_nodes = True And msgIndex > 12 And msgIndex < 16 Then
            MsgBox(msgArray(msgIndex))
        ElseIf (debug.init_bus Or debug.init_mesh Or debug.init_torus) = True And msgIndex > 15 Then
            MsgBox(msgArray(msgIndex))
        ElseIf debug.drawing_topForm_nodes = True And msgIndex > 17 And msgIndex < 20 Then
            MsgBox(msgArray(msgIndex))
        ElseIf debug.drawing_topForm_links = True And msgIndex > 19 Then
            MsgBox(msgArray(msgIndex))
        End If

    End Sub

End Class
