Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Windows.Forms.ComboBox

''' <summary>
''' Dialog for the simulation options. Load copies My.Settings into the controls, and OK writes them
''' back only after every check has passed. Cancel or a rejected combination leaves the stored
''' settings unchanged.
''' </summary>
Public Class Properties

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()  'User clicks cancel, so close properties window without making changes
    End Sub

    'User clicks ok
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        'check to make sure buffer size is not 0
        'creating the double reciprocal timers causes problems
        Dim topologyselindex As String
        Dim BufferSizetxt As Integer
        Dim NumNodestxt As String
        Dim HotSpotNodeSel As Integer
        Dim NumNodesSel As Integer

        ' SelectedIndex becomes a string here and is stored as it is in TopologySel. With no
        ' topology chosen it holds "-1".
        topologyselindex = TopologySelect.SelectedIndex
        NumNodestxt = NumNodes.Text       'get selected number of nodes from topology selector
        ' Text converts to a number implicitly below, so each box saved as a number must hold one.
        For Each numberBox As Control In {CCperStep, HotSpotTrafficRate, NumNodes, NodeSize, LinkSize, InjRate, BufferSize, LinkLatency, PacketSize, FlitSize, PhitSize, HotSpot_sel}
            If Not IsNumeric(numberBox.Text) Then
                MsgBox("Every box that takes a number must hold one before the settings can be saved.")
                Exit Sub
            End If
        Next
        BufferSizetxt = BufferSize.Text
        If (BufferSizetxt = 0) Then
            MsgBox("The buffer size must be at least 1 in order to ensure proper network functionality.")
            Exit Sub
        End If
        'check to see if user froze the Hot Spot Node on a nodes that does not exist in the NoC
        HotSpotNodeSel = HotSpot_sel.Text
        NumNodesSel = NumNodes.Text
        ' The hot spot box is only checked while it is typed in, so a later drop in node count is
        ' caught here. Example: hot spot 12 with 9 nodes becomes node 8 with no message. The box
        ' keeps 8 even if a later check exits.
        If (HotSpotNodeSel > NumNodesSel - 1) Then
            HotSpot_sel.Text = NumNodes.Text - 1
        End If

        'prevent selection of bit complement traffic pattern when it is meaningless
        If ((NumNodesSel = 9) And (TrafficPatternSel.SelectedIndex = 2)) Then
            MsgBox("Cannot use bit complement traffic pattern with a number of nodes that is not a power of 2.")
            Exit Sub
        End If

        'Check to see that user has not selected an input buffered router microarch. with credit based flw control
        If (BufferDesign.SelectedIndex = 0) And (creditbasedBox.Checked = True) Then
            MsgBox("Current version of ENoCs cannot support credit-base flow control with the shared buffer design.")
            Exit Sub
        End If

        'disallow user to use packet injection with bus topology
        If ((TopologySelect.SelectedIndex = 0) And (TrafficInjTypeSel.SelectedIndex = 1)) Then
            MsgBox("Current version of ENoCs cannot support bus topology with packet injection selected.")
            Exit Sub
        End If

        'tell user that we are only supporting 0 and 3 for the buffer options
        'don't actually take their answer to this since we are only supporting the shared buffer
        'and the buffers = inputs buffer options
        If ((BufferDesign.SelectedIndex = 1) Or (BufferDesign.SelectedIndex = 2) Or (BufferDesign.SelectedIndex = 4) Or (BufferDesign.SelectedIndex = 5)) Then
            MsgBox("Change the Buffer Design setting to either shared buffer or #buffers = #inputs")
            Exit Sub
        End If

        ' only allow round robin scheduling until we flesh out the other two algorithms
        ' this check so initial map not screwed up by text initializations
        If (FlowCntrlSel.SelectedIndex > 0) Then
            MsgBox("The current version of ENoCs only supports RoundRobin buffer flow control.")
            Exit Sub
        End If

        'save all properties to settings
        My.Settings.CCperStep = CCperStep.Text            ' number of clock cycles to display per click of FF
        My.Settings.HotSpotRate = HotSpotTrafficRate.Text     ' hotspot inject rate
        My.Settings.TopologySel = topologyselindex        ' save type of topology you wish to simulate
        My.Settings.NumNodes = NumNodestxt       'save number of nodes you want in topology
        My.Settings.numRouterPipeStages = NumPipelineStagesBar.Value     'number of pipeline stages
        My.Settings.NodeSize = NodeSize.Text             ' size of node on display
        My.Settings.LinkSize = LinkSize.Text             ' setsize of links on display
        My.Settings.RoutingSel = RoutingSel.SelectedIndex     ' select your type of routing
        My.Settings.InjRate = InjRate.Text               ' injection rate per node
        My.Settings.TrafficPattern = TrafficPatternSel.SelectedIndex  ' select traffic pattern 
        My.Settings.CyclesBox = CyclesBox.Checked        ' show no of clock cycles
        My.Settings.HopsBox = HopsBox.Checked            ' show no of hops
        My.Settings.bwbox = bwBox.Checked                ' show bandwidth stats
        My.Settings.Throughputbox = ThroughputBox.Checked  ' show throughput stats
        My.Settings.areabox = AreaBox.Checked
        My.Settings.powerbox = PowerBox.Checked
        ' set your micro architecture's parameters
        My.Settings.bufferDesign = BufferDesign.SelectedIndex
        My.Settings.flowContrlSel = FlowCntrlSel.SelectedIndex
        My.Settings.buffersize = BufferSize.Text
        My.Settings.linklatency = LinkLatency.Text
        My.Settings.routerPipelineType = PipelineTypeSel.SelectedIndex
        My.Settings.creditbasedONbox = creditbasedBox.Checked
        My.Settings.droppedFlitbox = DroppedMsgsBox.Checked
        ' set general simulator options
        My.Settings.InjectionType = TrafficInjTypeSel.SelectedIndex
        My.Settings.packetsize = PacketSize.Text
        My.Settings.flitsize = FlitSize.Text             ' important to note that flit size was not used
        My.Settings.phitsize = PhitSize.Text             ' set in preparing for the 4th goal (see capstone documentation)
        ' This is saved after the clamp above, so the stored hot spot is below the node count.
        My.Settings.hotspot_select = HotSpot_sel.Text
        My.Settings.inputBuffer_options = inBuffer_options_cbox.SelectedIndex

        My.Settings.StartUpWindowEnable = StartUpWindowEnable.Checked

        'Populates router structures based on the number of nodes and links chosen
        'This data is used in the simulation functions
        MDIParent1.ResetAllChildren()

        'exit form
        Me.Close()

    End Sub

    ''' <summary>
    ''' Order matters here, because setting some controls fires their change handlers, and those
    ''' handlers read controls loaded earlier.
    ''' </summary>
    Private Sub Properties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' update all buttons to reflect current settings first
        CCperStep.Text = My.Settings.CCperStep
        HotSpotTrafficRate.Text = My.Settings.HotSpotRate
        TopologySelect.SelectedIndex = My.Settings.TopologySel
        NumNodes.Text = My.Settings.NumNodes
        ' The track bar accepts only 0 to 5, and a stored value outside that range throws.
        NumPipelineStagesBar.Value = My.Settings.numRouterPipeStages
        NodeSize.Text = My.Settings.NodeSize
        LinkSize.Text = My.Settings.LinkSize
        RoutingSel.SelectedIndex = My.Settings.RoutingSel  ' default= XY routing 
        ' NumNodes is loaded first so the pattern handler sees the stored count. Bit complement
        ' with 9 nodes is reset to Uniform Random with a message.
        TrafficPatternSel.SelectedIndex = My.Settings.TrafficPattern
        InjRate.Text = My.Settings.InjRate
        CyclesBox.Checked = My.Settings.CyclesBox
        HopsBox.Checked = My.Settings.HopsBox
        bwBox.Checked = My.Settings.bwbox
        ThroughputBox.Checked = My.Settings.Throughputbox
        AreaBox.Checked = My.Settings.areabox
        PowerBox.Checked = My.Settings.powerbox

        BufferDesign.SelectedIndex = My.Settings.bufferDesign
        FlowCntrlSel.SelectedIndex = My.Settings.flowContrlSel
        BufferSize.Text = My.Settings.buffersize
        LinkLatency.Text = My.Settings.linklatency
        ' This is loaded after the stage count, so a Fixed Pipeline replaces the stored stage
        ' count with 4.
        PipelineTypeSel.SelectedIndex = My.Settings.routerPipelineType
        creditbasedBox.Checked = My.Settings.creditbasedONbox
        DroppedMsgsBox.Checked = My.Settings.droppedFlitbox

        TrafficInjTypeSel.SelectedIndex = My.Settings.InjectionType
        PacketSize.Text = My.Settings.packetsize
        FlitSize.Text = My.Settings.flitsize
        PhitSize.Text = My.Settings.phitsize
        ' This is loaded after NumNodes, so the text handler clamps it against the stored count.
        HotSpot_sel.Text = My.Settings.hotspot_select
        inBuffer_options_cbox.SelectedIndex = My.Settings.inputBuffer_options

        StartUpWindowEnable.Checked = My.Settings.StartUpWindowEnable
    End Sub

    Private Sub StatPage_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles StatPage.Paint
        'dim variables to store access to the grapics class
        Dim mypen As Pen = New Pen(System.Drawing.Color.Black, 1)  'define pen
        Dim paper As Graphics = StatPage.CreateGraphics
        ' y = 10 and y = 73 run through the middle of the two 13-pixel headings at y 3 and y 66 (3
        ' + 6.5 ≈ 10, 66 + 6.5 ≈ 73).
        paper.DrawLine(mypen, 10, 10, Me.ClientSize.Width, 10)
        paper.DrawLine(mypen, 10, 73, Me.ClientSize.Width, 73)
        paper.Dispose()
        mypen.Dispose()
    End Sub

    Private Sub PipelineTypeSel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PipelineTypeSel.SelectedIndexChanged
        ' A Fixed Pipeline (index 0) locks the stage count at 4. Flexible lets the user pick 0 to
        ' 5.
        If (PipelineTypeSel.SelectedIndex = 0) Then
            NumPipelineStagesBar.Enabled = False
            NumPipelineStagesBar.Value = 4
        Else
            NumPipelineStagesBar.Enabled = True
        End If
    End Sub

    Private Sub PhitSize_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhitSize.Leave
        'This code check to see if the user changes the phit size by itself
        'If this occurs, a dialog box appears that ask if the user would like to change
        'the flit size to equal the newly modified phit size
        If (PhitSize.Text <> FlitSize.Text) Then
            If (MessageBox.Show("The flit size normally equals the phit size in On Chip Networks." & vbNewLine & "Would you like to change to flit size to equal the change in phit size?", "Flit Size Change Notification", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                FlitSize.Text = PhitSize.Text
            End If
        End If

    End Sub

    Private Sub FlitSize_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlitSize.Leave
        'This code check to see if the user changes the phit size by itself
        'If this occurs, a dialog box appears that ask if the user would like to change
        'the flit size to equal the newly modified phit size
        If (PhitSize.Text <> FlitSize.Text) Then
            If (MessageBox.Show("The flit size normally equals the phit size in On Chip Networks." & vbNewLine & "Would you like to change to flit size to equal the change in phit size?", "Flit Size Change Notification", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                FlitSize.Text = PhitSize.Text
            End If
        End If
    End Sub

    Private Sub TopologySelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopologySelect.SelectedIndexChanged
        'change text in the link or bus latency box, might be a little obtuse
        'otherwise just some polishing of the GUI
        If (TopologySelect.SelectedIndex = 0) Then
            LinkLatencyLabel.Text = "Bus Latency"
        Else
            LinkLatencyLabel.Text = "Link Latency"
        End If
    End Sub

    'disallow selection of bit complement traffic pattern when it is meaningless
    'bit complement pattern will not function correctly unless the number of nodes is a power of 2
    Private Sub TrafficPatternSel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrafficPatternSel.SelectedIndexChanged
        If ((TrafficPatternSel.SelectedIndex = 2) And (NumNodes.Text = "9")) Then
            MsgBox("Bit Complement Traffic Pattern does not function correctly unless the number of nodes in the topology is a power of 2" + vbNewLine + "Change the number of nodes first before setting bit complement traffic pattern.")
            ' Setting index 0 fires this handler again, but index 0 fails the test, so it stops
            ' there.
            TrafficPatternSel.SelectedIndex = 0
        End If
    End Sub

    'check to see if user has input a hot spot node number that is greater than the NumNodes-1
    Private Sub HotSpot_sel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HotSpot_sel.TextChanged
        Dim NumNodeSel As Integer
        Dim HotSpotNodeSel As Integer

        'nothing to check while the box is empty or being edited
        If Not IsNumeric(HotSpot_sel.Text) OrElse Not IsNumeric(NumNodes.Text) Then
            Exit Sub
        End If

        NumNodeSel = NumNodes.Text
        HotSpotNodeSel = HotSpot_sel.Text
        If (HotSpotNodeSel > (NumNodeSel - 1)) Then
            MsgBox("The hot spot node number must be in the range of the number of nodes - 1")
            ' Setting the text fires this handler again with NumNodes - 1, which passes, so the
            ' message shows once. Example: with 16 nodes, typing 20 becomes 15.
            HotSpot_sel.Text = NumNodes.Text - 1
        End If
    End Sub


End Class
