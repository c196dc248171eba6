Public Class MDIParent1
    Private TopForm As TopologyForm
    Private flowcntrl As FlowControl
    Private statForm As StatWindow
    Private startUpWindow As StartUpInformation
    Public debug As debug
    Public help As HelpProvider
    Public currentcycle As Integer
    Private firstLoad As Boolean
    Private m_ChildFormNumber As Integer
    Public TopologyPosition As Integer
    Public PipelinePosition As Integer
    Public RoutingPosition() As Integer
    Public StatisticsPosition As Integer
    Public FlowControlPosition As Integer
    Public NetworkInfoPosition As Integer

    ''' <summary>
    ''' m_ChildFormNumber never decreases, so window numbers keep rising even after windows are
    ''' closed.
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs) Handles NewToolStripMenuItem.Click, NewToolStripButton.Click, NewWindowToolStripMenuItem.Click
        ' Create a new instance of the form to be created.
        Dim ChildForm As New System.Windows.Forms.Form

        ' Set the Parent Form of the Child window.
        ChildForm.MdiParent = Me

        ' Increment m_ChildFormNumber and show the form.
        m_ChildFormNumber += 1
        ChildForm.Text = "Window " & m_ChildFormNumber
        ChildForm.Show()
    End Sub

    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
        If (OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim FileName As String = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If (SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim FileName As String = SaveFileDialog.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolBarToolStripMenuItem.Click
        ToolStrip.Visible = ToolBarToolStripMenuItem.Checked
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StatusBarToolStripMenuItem.Click
        StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseAllToolStripMenuItem.Click
        Dim ChildForm As System.Windows.Forms.Form
        ' MdiChildren is an array, so each form can be closed during the loop.
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next

        'Uncheck items in View Menu
        FlowControlToolStripMenuItem.Checked = False
        NetworkInformationToolStripMenuItem.Checked = False
        PipelineToolStripMenuItem.Checked = False
        TopologyMenuStripItem.Checked = False
        RoutingToolStripMenuItem.Checked = False
        StatisticsToolStripMenuItem.Checked = False

        'Clear the markers so the windows open again, as when each is closed from the View Menu
        TopologyPosition = 0
        StatisticsPosition = 0
        FlowControlPosition = 0
        NetworkInfoPosition = 0
        ReDim RoutingPosition(0 To My.Settings.NumNodes - 1)
    End Sub

    ''' <summary>
    ''' The View items other than Toolbar and Status Bar do not check on click. Their Checked state
    ''' is set only in code, and it serves as the record of whether each window is open.
    ''' </summary>
    Private Sub TopologyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TopologyMenuStripItem.Click
        If (TopologyMenuStripItem.Checked = False) Then
            TopologyWindowOpen()
        ElseIf (TopologyMenuStripItem.Checked = True) Then
            'Close the topology window
            For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren
                ' Child windows are found by title, so these strings must match the titles the
                ' child forms give themselves.
                If ChildForm.Text = "Network Topology" Then
                    ChildForm.Close()
                End If
            Next

            'Disable the marker variables which determines where a new window is to be opened
            TopologyPosition = 0

            'Uncheck item in View Menu
            TopologyMenuStripItem.Checked = False
        End If
    End Sub

    Private Sub StatisticsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StatisticsToolStripMenuItem.Click
        If (StatisticsToolStripMenuItem.Checked = False) Then
            StatWindowOpen()
        ElseIf (StatisticsToolStripMenuItem.Checked = True) Then
            'Close the statistics window
            For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren
                If ChildForm.Text = "Statistics" Then
                    ChildForm.Close()
                End If
            Next

            'Disable the marker variables which determines where a new window is to be opened
            StatisticsPosition = 0

            'Uncheck item in View Menu
            StatisticsToolStripMenuItem.Checked = False
        End If
    End Sub


    Private Sub RoutingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RoutingToolStripMenuItem.Click
        'Open a new router information form for each of the nodes. Set the nodeIN=nodeID of the router.
        ' tempNode.NodeID is used to index RoutingPosition when the window opens, so it must be
        ' below NumNodes.
        Dim tempNode As New Router(0, 0, 0, 0, 0, 1, 0, 0, 0, False)
        tempNode.initBuffers()      'the router information window draws the router's buffers

        If (RoutingToolStripMenuItem.Checked = False) Then
            RoutingWindowOpen(tempNode)
        ElseIf (RoutingToolStripMenuItem.Checked = True) Then
            'Close the routing window
            For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren
                If ChildForm.Text = "Router Information" Then
                    ChildForm.Close()
                End If
            Next

            'Set each of the markers which indicates if and where a router info window is open to 0.
            For i = 0 To (RoutingPosition.Length - 1)
                RoutingPosition(i) = 0
            Next
            'Uncheck item in View Menu
            RoutingToolStripMenuItem.Checked = False
        End If
    End Sub

    Private Sub NetworkInformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NetworkInformationToolStripMenuItem.Click
        If (NetworkInformationToolStripMenuItem.Checked = False) Then
            NetworkInformationWindowOpen()
        ElseIf (NetworkInformationToolStripMenuItem.Checked = True) Then
            'Close the network information window
            For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren
                If ChildForm.Text = "Network Information" Then
                    ChildForm.Close()
                End If
            Next

            'Disable the marker variables which determines where a new window is to be opened
            NetworkInfoPosition = 0

            'Uncheck item in View Menu
            NetworkInformationToolStripMenuItem.Checked = False
        End If
    End Sub

    Private Sub FlowControlToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FlowControlToolStripMenuItem.Click
        If (FlowControlToolStripMenuItem.Checked = False) Then
            FlowControlWindowOpen()
        ElseIf (FlowControlToolStripMenuItem.Checked = True) Then
            'Close the flow control window
            For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren
                If ChildForm.Text = "Network Flow Control" Then
                    ' This window is hidden, not closed. It stays in MdiChildren with its state,
                    ' so loops that match its title still find it.
                    ChildForm.Hide()
                End If
            Next

            'Disable the marker variables which determines where a new window is to be opened
            FlowControlPosition = 0

            'Uncheck item in View Menu
            FlowControlToolStripMenuItem.Checked = False
        End If
    End Sub

    Private Sub MDIParent1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'load in the module 'debug' for showing debug messages on sending flit from one node to another
        debug = New debug(My.Settings.NumNodes)

        startUpWindow = New StartUpInformation()        'declare the startup window for the program

        'Set each of the markers which indicates if and where sub-screens are open to 0.
        StatisticsPosition = 0
        ' RoutingPosition has one entry per node. It must be sized here before any window opens,
        ' because position_availability reads every entry.
        ReDim RoutingPosition(0 To My.Settings.NumNodes - 1)
        TopologyPosition = 0
        PipelinePosition = 0
        FlowControlPosition = 0
        NetworkInfoPosition = 0

        ' firstLoad is set before Reset() is called.
        firstLoad = True
        Reset()

        ' If the StartUpWindow Flag (in properties) is set, load the StartUpWindow to on the MDI form.
        If (My.Settings.StartUpWindowEnable = True) Then
            startUpWindow.MdiParent = Me

            ' Set the Location of the Relative to the MDI Form
            startUpWindow.StartPosition = FormStartPosition.Manual
            ' The start-up window is placed one cell width in from the left and a quarter of the
            ' way down the usable height. With the designer size that is 321 and 587 * 0.25 =
            ' 146.75, which converts to 147.
            startUpWindow.Left = (Me.ClientSize.Width - 5) / 3
            startUpWindow.Top = (Me.ClientSize.Height - MenuStrip.Height - StatusStrip.Height - ToolStrip.Height - 5) * 0.25

            startUpWindow.Show()
        End If
    End Sub

    Private Sub PropertiesMenuItem_Click(sender As Object, e As EventArgs) Handles PropertiesMenuItem.Click
        Dim newPropertiesWindow As New Properties
        'stop the timer from running
        Timer1.Stop()
        'show new window
        newPropertiesWindow.Show()
    End Sub

    ''' <summary>
    ''' Returns False if any window marker, or any node's routing marker, already holds this slot.
    ''' RoutingPosition must be sized to NumNodes before this is called, which Load and
    ''' ResetAllChildren do with ReDim.
    ''' </summary>
    Private Function position_availability(ByVal position As Integer)
        'check if marker variables are set for each of the screens, if not, return True.
        'check if the routing screens have their markers set, if not, return True.
        Dim result As Boolean = True

        ' Slot numbers run from 1 to 6: top-left, top-mid, top-right, then bottom-left,
        ' bottom-mid, bottom-right. A marker of 0 means no slot is held.
        If ((TopologyPosition = position) Or (StatisticsPosition = position) Or (PipelinePosition = position) Or (NetworkInfoPosition = position) Or (FlowControlPosition = position)) Then
            result = False
        End If
        For j = 0 To (My.Settings.NumNodes - 1)
            If (RoutingPosition(j) = position) Then
                result = False
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Positions outside 1 to 6, including a marker of 0, fall through and return (0,0).
    ''' </summary>
    Private Function calc_windowPosition(ByVal position As Integer)
        'calculate the location of a screen's top-left corner given the position (top-left, top-mid, etc)
        Dim screenLoc As New Point()

        If (position = 1) Then           'top-left position
            screenLoc.X = 0
            screenLoc.Y = 0
        ElseIf (position = 2) Then       'top-mid position
            ' A cell is one third of the client width. With a 968 wide client area, (968 - 5) / 3
            ' = 321, so the middle column starts at X = 321 and the right column at 642.
            screenLoc.X = ((Me.ClientSize.Width - 5) / 3)
            screenLoc.Y = 0
        ElseIf (position = 3) Then       'top-right position
            screenLoc.X = ((Me.ClientSize.Width - 5) / 3) * 2
            screenLoc.Y = 0
        ElseIf (position = 4) Then       'bottom-left position
            screenLoc.X = 0
            ' The bottom row starts half of the space left after the menu, status and tool strips.
            ' For example, 663 - 24 - 22 - 25 - 5 = 587, and 587 / 2 = 293.5, which converts to
            ' 294 because VB rounds half to even.
            screenLoc.Y = ((Me.ClientSize.Height - MenuStrip.Height - StatusStrip.Height - ToolStrip.Height - 5) / 2)
        ElseIf (position = 5) Then       'bottom-mid position
            screenLoc.X = ((Me.ClientSize.Width - 5) / 3)
            screenLoc.Y = ((Me.ClientSize.Height - MenuStrip.Height - StatusStrip.Height - ToolStrip.Height - 5) / 2)
        ElseIf (position = 6) Then       'bottom-right position
            screenLoc.X = ((Me.ClientSize.Width - 5) / 3) * 2
            screenLoc.Y = ((Me.ClientSize.Height - MenuStrip.Height - StatusStrip.Height - ToolStrip.Height - 5) / 2)
        End If

        Return screenLoc
    End Function

    ''' <summary>
    ''' The X and Y of the returned Point hold width and height, not a position. Every child gets
    ''' the same one-cell size.
    ''' </summary>
    Private Function calc_windowSize()
        'calculate a screen width and height (point class)
        Dim point As New Point()

        point.X = (Me.ClientSize.Width - 5) / 3
        point.Y = ((Me.ClientSize.Height - MenuStrip.Height - StatusStrip.Height - ToolStrip.Height - 5) / 2)

        Return point
    End Function

    Private Sub StatWindowOpen()
        Dim dimension As Point = calc_windowSize()
        Dim location As Point

        statForm = New StatWindow()
        statForm.MdiParent = Me

        statForm.Width = dimension.X
        statForm.Height = dimension.Y

        'pass values to the Statistics Form
        statForm.cyclebox = My.Settings.CyclesBox
        statForm.latencybox = My.Settings.HopsBox
        statForm.throughputbox = My.Settings.Throughputbox
        statForm.bwbox = My.Settings.bwbox
        statForm.areabox = My.Settings.areabox
        statForm.powerbox = My.Settings.powerbox
        statForm.droppedbox = My.Settings.droppedFlitbox

        statForm.StartPosition = FormStartPosition.Manual

        'find the first open position
        If (position_availability(1)) Then              'check top-left position
            location = calc_windowPosition(1)
            StatisticsPosition = 1
        ElseIf (position_availability(2)) Then          'check top-mid position
            location = calc_windowPosition(2)
            StatisticsPosition = 2
        ElseIf (position_availability(3)) Then          'check top-right position
            location = calc_windowPosition(3)
            StatisticsPosition = 3
        ElseIf (position_availability(4)) Then          'check bottom-left posiiton
            location = calc_windowPosition(4)
            StatisticsPosition = 4
        ElseIf (position_availability(5)) Then          'check bottom-mid positoin
            location = calc_windowPosition(5)
            StatisticsPosition = 5
        ElseIf (position_availability(6)) Then          'check bottom-right position
            location = calc_windowPosition(6)
            StatisticsPosition = 6
        End If

        statForm.Left = location.X
        statForm.Top = location.Y
        statForm.Show()
        StatisticsToolStripMenuItem.Checked = True
    End Sub

    Private Sub TopologyWindowOpen()
        'Find the position and dimension in which to place the Topology Form
        Dim dimension As Point = calc_windowSize()
        Dim location As Point

        TopForm = New TopologyForm()
        TopForm.MdiParent = Me

        TopForm.Width = dimension.X
        TopForm.Height = dimension.Y
        'pass values to the Topology Form
        TopForm.topologysel = My.Settings.TopologySel
        TopForm.NumNodes = My.Settings.NumNodes

        TopForm.bufferType = My.Settings.bufferDesign
        TopForm.buffersize = My.Settings.buffersize
        TopForm.flowcntrl_Sel = My.Settings.flowContrlSel
        TopForm.nodeLatency = My.Settings.numRouterPipeStages
        TopForm.linkLatency = My.Settings.linklatency
        TopForm.RouterPipelineType = My.Settings.routerPipelineType
        TopForm.NumRouterStages = My.Settings.numRouterPipeStages
        TopForm.creditbasedON = My.Settings.creditbasedONbox
        TopForm.flitsize = My.Settings.flitsize
        TopForm.injectiontype = My.Settings.InjectionType

        'find the first open position
        If (position_availability(1)) Then              'check top-left position
            TopologyPosition = 1
            location = calc_windowPosition(1)

        ElseIf (position_availability(2)) Then          'check top-mid position
            TopologyPosition = 2
            location = calc_windowPosition(2)

        ElseIf (position_availability(3)) Then          'check top-right position
            TopologyPosition = 3
            location = calc_windowPosition(3)

        ElseIf (position_availability(4)) Then          'check bottom-left posiiton
            TopologyPosition = 4
            location = calc_windowPosition(4)

        ElseIf (position_availability(5)) Then          'check bottom-mid positoin
            TopologyPosition = 5
            location = calc_windowPosition(5)

        ElseIf (position_availability(6)) Then          'check bottom-right position
            TopologyPosition = 6
            location = calc_windowPosition(6)

        End If

        TopForm.StartPosition = FormStartPosition.Manual
        TopForm.Left = location.X
        TopForm.Top = location.Y
        TopForm.Show()
        TopologyMenuStripItem.Checked = True
    End Sub

    Public Sub RoutingWindowOpen(ByVal node As Router)
        Dim dimension As Point = calc_windowSize()
        Dim location As Point

        Dim routerInfoWindow As RoutingInfoForm
        routerInfoWindow = New RoutingInfoForm()
        routerInfoWindow.MdiParent = Me

        routerInfoWindow.Width = dimension.X
        routerInfoWindow.Height = dimension.Y
        routerInfoWindow.nodeIN = node
        routerInfoWindow.StartPosition = FormStartPosition.Manual

        'find the first open position
        If (position_availability(1)) Then              'check top-left position
            location = calc_windowPosition(1)
            RoutingPosition(node.NodeID) = 1

        ElseIf (position_availability(2)) Then          'check top-mid position
            location = calc_windowPosition(2)
            RoutingPosition(node.NodeID) = 2

        ElseIf (position_availability(3)) Then          'check top-right position
            location = calc_windowPosition(3)
            RoutingPosition(node.NodeID) = 3

        ElseIf (position_availability(4)) Then          'check bottom-left posiiton
            location = calc_windowPosition(4)
            RoutingPosition(node.NodeID) = 4

        ElseIf (position_availability(5)) Then          'check bottom-mid positoin
            location = calc_windowPosition(5)
            RoutingPosition(node.NodeID) = 5

        ElseIf (position_availability(6)) Then          'check bottom-right position
            location = calc_windowPosition(6)
            RoutingPosition(node.NodeID) = 6

        End If
        routerInfoWindow.Left = location.X
        routerInfoWindow.Top = location.Y
        routerInfoWindow.Show()
        RoutingToolStripMenuItem.Checked = True
    End Sub

    Private Sub NetworkInformationWindowOpen()
        Dim dimension As Point = calc_windowSize()
        Dim location As Point

        Dim NetworkInfoWindow As NetworkInformation
        NetworkInfoWindow = New NetworkInformation()
        NetworkInfoWindow.MdiParent = Me

        NetworkInfoWindow.Width = dimension.X
        NetworkInfoWindow.Height = dimension.Y

        'pass dimension of network topology here
        If (My.Settings.TopologySel = 1 Or My.Settings.TopologySel = 2) Then
            If (TopologyPosition = 0) Then
                TopologyWindowOpen()        'the mesh or torus is built by its topology window
            End If
            If (My.Settings.TopologySel = 1) Then
                NetworkInfoWindow.RichTextBox1.Text = TopForm.mesh1.ToString
            Else
                NetworkInfoWindow.RichTextBox1.Text = TopForm.torus1.ToString
            End If
        End If

        NetworkInfoWindow.StartPosition = FormStartPosition.Manual

        'find the first open position
        If (position_availability(1)) Then              'check top-left position
            location = calc_windowPosition(1)
            NetworkInfoPosition = 1
        ElseIf (position_availability(2)) Then          'check top-mid position
            location = calc_windowPosition(2)
            NetworkInfoPosition = 2
        ElseIf (position_availability(3)) Then          'check top-right position
            location = calc_windowPosition(3)
            NetworkInfoPosition = 3
        ElseIf (position_availability(4)) Then          'check bottom-left posiiton
            location = calc_windowPosition(4)
            NetworkInfoPosition = 4
        ElseIf (position_availability(5)) Then          'check bottom-mid positoin
            location = calc_windowPosition(5)
            NetworkInfoPosition = 5
        ElseIf (position_availability(6)) Then          'check bottom-right position
            location = calc_windowPosition(6)
            NetworkInfoPosition = 6
        End If

        NetworkInfoWindow.Left = location.X
        NetworkInfoWindow.Top = location.Y
        NetworkInfoWindow.Show()
        NetworkInformationToolStripMenuItem.Checked = True
    End Sub

    Private Sub FlowControlWindowOpen()
        'Find the position and dimension in which to place the Flow Control Form
        Dim dimension As Point = calc_windowSize()
        Dim location As Point

        ' A window hidden from the View menu is shown again, with its log, rather than left behind.
        If flowcntrl Is Nothing OrElse flowcntrl.IsDisposed Then flowcntrl = New FlowControl()
        flowcntrl.MdiParent = Me

        flowcntrl.Width = dimension.X
        flowcntrl.Height = dimension.Y
        'pass values to the Flow Control Form
        flowcntrl.NumNodes = My.Settings.NumNodes
        flowcntrl.Topology = My.Settings.TopologySel
        flowcntrl.injectionRate = My.Settings.InjRate
        flowcntrl.injectionType = My.Settings.InjectionType
        ' The flow control form receives the cycle count at the moment it opens.
        ' ToolStripRun_Click updates it on every cycle after that.
        flowcntrl.clockcycle = currentcycle
        flowcntrl.packetsize = My.Settings.packetsize
        flowcntrl.trafficpattern = My.Settings.TrafficPattern
        flowcntrl.hotspot_trafficPercent = My.Settings.HotSpotRate
        flowcntrl.hotspot_nodeSel = My.Settings.hotspot_select

        flowcntrl.StartPosition = FormStartPosition.Manual

        'find the first open position
        If (position_availability(1)) Then              'check top-left position
            location = calc_windowPosition(1)
            FlowControlPosition = 1
        ElseIf (position_availability(2)) Then          'check top-mid position
            location = calc_windowPosition(2)
            FlowControlPosition = 2
        ElseIf (position_availability(3)) Then          'check top-right position
            location = calc_windowPosition(3)
            FlowControlPosition = 3
        ElseIf (position_availability(4)) Then          'check bottom-left posiiton
            location = calc_windowPosition(4)
            FlowControlPosition = 4
        ElseIf (position_availability(5)) Then          'check bottom-mid positoin
            location = calc_windowPosition(5)
            FlowControlPosition = 5
        ElseIf (position_availability(6)) Then          'check bottom-right position
            location = calc_windowPosition(6)
            FlowControlPosition = 6
        End If

        flowcntrl.Left = location.X
        flowcntrl.Top = location.Y
        flowcntrl.Show()
        FlowControlToolStripMenuItem.Checked = True
    End Sub

    Public Sub FlitWindowOpen(ByVal flitIN As Flit)
        Dim flitInfoWindow As New FlitInfo
        flitInfoWindow.flit = flitIN
        ' The title is built from the flit's packetID.
        flitInfoWindow.Text = "flit" & flitIN.packetID & " Information"
        flitInfoWindow.MdiParent = Me

        flitInfoWindow.Show()
    End Sub

    ''' <summary>
    ''' Closes the topology, flow control, statistics and router windows, then reopens only the
    ''' first three. Router Information windows stay closed. Network Information windows are not
    ''' touched by this loop.
    ''' </summary>
    Public Sub ResetAllChildren()
        'Resets the clock back to cycle 0 and
        'resets the clock cycle. Runs only after the reset button in toolbar is pressed
        Dim statisticsOPEN As Boolean = False
        Dim flowcntrlOPEN As Boolean = False
        Dim topologyOPEN As Boolean = False
        Dim routingOPEN As Boolean = False

        'set all routing markers to false
        ReDim RoutingPosition(0 To My.Settings.NumNodes - 1)

        'set clock cycle to 0
        currentcycle = 0
        CurrentCycleLabel.Text = "Current Cycle = " & currentcycle

        ' MdiChildren returns an array, so closing forms inside this loop does not disturb the
        ' iteration.
        For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren
            If ChildForm.Text = "Network Topology" Then
                topologyOPEN = True
                ChildForm.Close()
                TopologyPosition = 0
            End If
            If ChildForm.Text = "Network Flow Control" Then
                flowcntrlOPEN = True
                ChildForm.Close()
                FlowControlPosition = 0
            End If
            If ChildForm.Text = "Statistics" Then
                statisticsOPEN = True
                ChildForm.Close()
                StatisticsPosition = 0
            End If
            If ChildForm.Text = "Router Information" Then
                ChildForm.Close()
                'Set each of the markers which indicates if and where a router info window is open to 0.
                For i = 0 To (My.Settings.NumNodes - 1)
                    RoutingPosition(i) = 0
                Next
            End If
        Next

        ' Reopening happens after the loop, once every marker is 0, so the forms take slots again
        ' from top-left onwards.
        If (topologyOPEN) Then
            TopologyWindowOpen()
        End If

        If (flowcntrlOPEN) Then
            FlowControlWindowOpen()
        End If

        If (statisticsOPEN) Then
            StatWindowOpen()
        End If
    End Sub

    ''' <summary>
    ''' Resizes every child to one grid cell and moves it back to the slot its marker records. This
    ''' runs on every size change of the main window.
    ''' </summary>
    Public Sub RefreshAllChildren()
        'refresh all child windows
        Dim location As Point
        Dim dimension As Point = calc_windowSize()

        For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren
            ChildForm.Refresh()             'refresh the child window
            ChildForm.Width = dimension.X
            ChildForm.Height = dimension.Y

            'calculate where to place the child window next
            If ChildForm.Text = "Network Topology" Then
                location = calc_windowPosition(TopologyPosition)
            End If
            If ChildForm.Text = "Network Flow Control" Then
                location = calc_windowPosition(FlowControlPosition)
            End If
            If ChildForm.Text = "Statistics" Then
                location = calc_windowPosition(StatisticsPosition)
            End If
            If ChildForm.Text = "Router Information" Then
                ' RoutingPosition is indexed by the node ID of the window's router.
                location = calc_windowPosition(RoutingPosition(CType(ChildForm, RoutingInfoForm).nodeID))
            End If
            ' A child whose title matches none of the above keeps the location computed for the
            ' previous child, or (0,0) if it comes first.
            ChildForm.Left = location.X
            ChildForm.Top = location.Y

            ChildForm.Refresh()             'refresh the child window once more after moving it to its new position
        Next
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshToolStripMenuItem.Click
        'refresh all child windows
        RefreshAllChildren()
    End Sub

    Private Sub MDIParent1_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        'refresh all child windows
        RefreshAllChildren()
    End Sub

    ''' <summary>
    ''' Adds up dropped flits over all nodes, from the router of each topology node or from the bus
    ''' node, then hands the total to every open Statistics window.
    ''' </summary>
    Private Sub updateStatisticsWindow()
        'get statistics data and pass to the statistics window
        'also get the total number of flits dropped and pass it to the statistics window (Drop counter class function was called here)
        Dim numflitsDrop As Integer = 0
        debugMsg(3, Nothing, 0)
        'first, find the total number of active flits dropped at each node
        For i As Integer = 0 To (My.Settings.NumNodes - 1)
            ' TopForm must already hold a built topology or bus. Its members are read with no null
            ' check.
            If (My.Settings.TopologySel > 0) Then           'an active topology was selected
                numflitsDrop += (TopForm.topology.TopNodes(i).router.findNumDroppedFlits())
            ElseIf (My.Settings.TopologySel = 0) Then       'a bus topology was selected
                numflitsDrop += (TopForm.bus1.busNode(i).findNumDroppedFlits())
            End If
        Next
        debugMsg(4, Nothing, numflitsDrop)
        'pass data to statistics window
        For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren
            If ChildForm.Text = "Statistics" Then
                Dim statistics_win As StatWindow = ChildForm
                statistics_win.droppedflits = numflitsDrop
                debugMsg(5, Nothing, 0)
                statistics_win.updateStats()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs one clock cycle per click. The order matters: make sure the windows exist, advance the
    ''' clock, tick the network, inject new traffic, check for deadlock, redraw, then gather
    ''' statistics. TopForm, flowcntrl and statForm are used without null checks below, so the
    ''' window-opening step must come first.
    ''' </summary>
    Private Sub ToolStripRun_Click(sender As Object, e As EventArgs) Handles ToolStripRun.Click
        'If no window is open, open a new one and start processing the network
        'Increment the Clock Cycle Value.
        'Lets try to generate some packets and send them to the source node
        'write to output file: instant, flit_id, source_node, dest_node, current_node, status
        'status: 0=blocked, 1=buffered, 2=arrived
        Dim flitInst As Flit
        Dim packetInst As Packet

        If (debug.mode_DrawingOnly = False) Then        'only run if options were active
            'check if windows are open! If not, open them
            If (TopologyPosition = 0) Then
                TopologyWindowOpen()
            End If
            If (FlowControlPosition = 0) Then
                FlowControlWindowOpen()
            End If
            If (StatisticsPosition = 0) Then
                StatWindowOpen()
            End If
            '****************************************************************************
            currentcycle += 1       'increment the clock cycle indicator
            CurrentCycleLabel.Text = "Current Cycle = " & currentcycle
            flowcntrl.clockcycle = currentcycle
            ' The movement string is reset here every cycle. Later steps only append to it, so
            ' flowcontrol_outputString shows this cycle's moves alone.
            flowcntrl.packet_movementString = "Clock cycle " & currentcycle & vbNewLine 'clear the packet movement string on clock cycle update

            'recursively call the clocktick() function for all objects in the network
            debugMsg(0, Nothing, 0)
            ' TopologySel above 0 selects the active network, and 0 selects the bus. A negative
            ' value ticks nothing and injects nothing.
            If (My.Settings.TopologySel > 0) Then
                'Active Network was selected
                TopForm.topology.clocktick(currentcycle)
            ElseIf (My.Settings.TopologySel = 0) Then
                'Bus Network was selected
                TopForm.bus1.clocktick(currentcycle)
            End If
            debugMsg(1, Nothing, 0)

            'Node Injection
            For nodeIndex As Integer = 0 To (My.Settings.NumNodes - 1)
                If (My.Settings.InjectionType = 0) Then     'flit injection
                    flitInst = flowcntrl.packet_create(nodeIndex)         'create a new flit at each source node
                    If (flitInst IsNot Nothing) Then       'a new flit was injected
                        If (My.Settings.TopologySel > 0) Then
                            TopForm.topology.input_NewFlit(flitInst)     'inject flit at source node
                            debugMsg(0, flitInst, 0)
                        ElseIf (My.Settings.TopologySel = 0) Then
                            TopForm.bus1.input_NewPacket(flitInst)
                            debugMsg(0, flitInst, 0)
                        End If
                    End If

                ElseIf (My.Settings.InjectionType = 1) Then     'packet injection
                    packetInst = flowcntrl.packet_create(nodeIndex)       'create a new packet at each source node
                    If (packetInst IsNot Nothing) Then       'a new packet was injected
                        If (My.Settings.TopologySel > 0) Then
                            TopForm.topology.input_NewPacket(packetInst)     'inject packet at source node
                        ElseIf (My.Settings.TopologySel = 0) Then
                        End If
                    End If

                Else
                    ' This is inside the node loop, so a bad InjectionType shows one message box
                    ' per node on every cycle.
                    MsgBox("ERROR in MDIParent1.vb, InjectionType either not available or incorrectly set.")
                End If
            Next

            If (debug.buffer_status_empty = True) Then
                For source_index As Integer = 0 To (My.Settings.NumNodes - 1)
                    TopForm.topology.TopNodes(source_index).router.buffer(0).isEmpty()
                Next
            End If

            If (debug.buffer_status_full = True) Then
                For source_index As Integer = 0 To (My.Settings.NumNodes - 1)
                    TopForm.topology.TopNodes(source_index).router.buffer(0).isFull()
                Next
            End If

            'run a deadlck check (active networks only)
            If (My.Settings.TopologySel > 0) Then
                ' Deadlock is checked only for active networks. The message repeats on each cycle
                ' for as long as the check returns True.
                Dim DeadLockFound As Boolean = TopForm.topology.checkForDeadlock()
                If (DeadLockFound = True) Then
                    MsgBox("NETWORK FAILURE: Detected network deadlock!")
                End If
            End If

            TopForm.load_num_flitperNode() 'Load Flit Information first before drawing
            ' load_num_flitperNode must run before the per-node colour loading, and both must run
            ' before DrawingArea.Refresh. Otherwise the drawing shows the previous cycle's flits.
            For i As Integer = 0 To (My.Settings.NumNodes - 1)
                TopForm.load_flitcolors(i)
            Next

            TopForm.DrawingArea.Refresh()

            'collect dropped flit info and pass to flow control
            If (My.Settings.TopologySel > 0) Then
                TopForm.topology.collect_droppedFlitInfo()
                flowcntrl.packet_movementString = flowcntrl.packet_movementString & TopForm.topology.flowControl_string      'get the string with data of all flits that moved
                'pass data to statistics form
                statForm.newLatency_cycles(TopForm.topology.total_cycles, TopForm.topology.numFlits_leftNetwork)
                ' Throughput divides flits that left the network by the current cycle.
                ' currentcycle is at least 1 here because it was incremented above.
                statForm.newLatency_hops(TopForm.topology.total_hops, TopForm.topology.numFlits_leftNetwork)
                statForm.throughputCalc(TopForm.topology.numFlits_leftNetwork, currentcycle)

            ElseIf (My.Settings.TopologySel = 0) Then     'bus topology selected
                flowcntrl.packet_movementString = flowcntrl.packet_movementString & TopForm.bus1.flowControl_string      'get the string with data of all flits that moved
                ' For the bus, only cycle latency is passed, using numPackets_leftNetwork rather
                ' than a flit count.
                statForm.newLatency_cycles(TopForm.bus1.total_cycles, TopForm.bus1.numPackets_leftNetwork)
            End If

            ' Dropped flits are summed after the tick and injection, so the count includes drops
            ' from this cycle.
            updateStatisticsWindow()

            'Write packet movement data to flow control
            flowcntrl.flowcontrol_outputString()
            'update any open router or flit info windows
            For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren
                If ChildForm.Text = "Router Information" Then
                    ChildForm.Refresh()
                    Dim routerInfoForm As RoutingInfoForm = ChildForm
                    routerInfoForm.updateFlitControls()
                End If
            Next
        Else    'Drawing mode is active!
            MsgBox("Network simulation functionality is not set up since debug.mode_DrawingOnly is set ON in debug.vb! To run network simulations, set the debug mode to FALSE.", MsgBoxStyle.OkOnly, "Debug Mode ON")
        End If
    End Sub

    Private Sub ResetButton_Click(sender As Object, e As EventArgs) Handles ResetButton.Click
        'Reset the simulation and close all children windows
        ResetAllChildren()
    End Sub

    ''' <summary>
    ''' Puts the simulation at cycle 0. On the first load there are no windows to rebuild yet.
    ''' </summary>
    Private Sub Reset()
        If firstLoad Then
            currentcycle = 0
            CurrentCycleLabel.Text = "Current Cycle = " & currentcycle
            firstLoad = False
        Else
            ResetAllChildren()
        End If
    End Sub

    Private Sub ToolStripMultiRun_Click(sender As Object, e As EventArgs) Handles ToolStripMultiRun.Click
        'run CCperStep clock cycles, each as Run Next Cycle does
        For i As Integer = 1 To My.Settings.CCperStep
            ToolStripRun_Click(sender, e)
        Next
    End Sub

    ''' <summary>
    ''' Messages 0 to 2 appear only when flow_control_MDIParent1 is on, and messages 3 to 5 only
    ''' when stat_create_dropped_flits is on. msgIndex must stay between 0 and 5.
    ''' </summary>
    Private Sub debugMsg(ByVal msgIndex As Integer, ByVal flit As Flit, ByVal int1 As Integer)
        Dim msg(0 To 5) As String
        msg(0) = "1- Topology class clocktick() called. (source: MDIParent1.vb)"
        msg(1) = "2- Topology class clocktick() finished. (source: MDIParent1.vb)"
        ' Message 2 is built only when a flit is passed.
        If (flit IsNot Nothing) Then
            msg(2) = "3- topology.input_NewFlit() finished for flit " & flit.packetID & ". (source: MDIParent1.vb)"
        End If
        msg(3) = "updateStatisticsWindow() was called!"
        msg(4) = "numflitsDrop calculated within updateStatisticsWindow() = " & int1 & "."
        msg(5) = "number of flits dropped was passed on to the statistics window"
        If (debug.flow_control_MDIParent1 And msgIndex < 3) Then
            MsgBox(msg(msgIndex))
        ElseIf (debug.stat_create_dropped_flits And msgIndex > 2) Then
            MsgBox(msg(msgIndex))
        End If

    End Sub

    Private Sub ContentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContentsToolStripMenuItem.Click
        Dim newHelpWindow As New HelpWindow()
        newHelpWindow.Show()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Dim newAboutWindow As New AboutBox1()
        newAboutWindow.Show()
    End Sub
End Class
