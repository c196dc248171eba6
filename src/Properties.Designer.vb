<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Properties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Tabs = New System.Windows.Forms.TabControl()
        Me.RuntimePage = New System.Windows.Forms.TabPage()
        Me.inBuffer_options_cbox = New System.Windows.Forms.ComboBox()
        Me.inputBufOption_label = New System.Windows.Forms.Label()
        Me.HotSpot_sel = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.HotSpotTrafficRate = New System.Windows.Forms.TextBox()
        Me.TrafficPatternSel = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TrafficInjTypeSel = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.InjRate = New System.Windows.Forms.TextBox()
        Me.CCperStep = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NetworkPage = New System.Windows.Forms.TabPage()
        Me.PacketSize = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.FlitSize = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.PhitSize = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LinkLatencyLabel = New System.Windows.Forms.Label()
        Me.LinkLatency = New System.Windows.Forms.TextBox()
        Me.RoutingSel = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LinkSize = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NodeSize = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumNodes = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TopologySelect = New System.Windows.Forms.ComboBox()
        Me.TopologyLabel = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.PipelineTypeSel = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.creditbasedBox = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.NumPipelineStagesBar = New System.Windows.Forms.TrackBar()
        Me.BufferSize = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.FlowCntrlSel = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.BufferDesign = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.StatPage = New System.Windows.Forms.TabPage()
        Me.DroppedMsgsBox = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.bwBox = New System.Windows.Forms.CheckBox()
        Me.ThroughputBox = New System.Windows.Forms.CheckBox()
        Me.AreaBox = New System.Windows.Forms.CheckBox()
        Me.PowerBox = New System.Windows.Forms.CheckBox()
        Me.HopsBox = New System.Windows.Forms.CheckBox()
        Me.CyclesBox = New System.Windows.Forms.CheckBox()
        Me.Misc = New System.Windows.Forms.TabPage()
        Me.StartUpWindowEnable = New System.Windows.Forms.CheckBox()
        Me.Tabs.SuspendLayout()
        Me.RuntimePage.SuspendLayout()
        Me.NetworkPage.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.NumPipelineStagesBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatPage.SuspendLayout()
        Me.Misc.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(41, 227)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(75, 23)
        Me.OK.TabIndex = 6
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Location = New System.Drawing.Point(161, 227)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 7
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'Tabs
        '
        Me.Tabs.Controls.Add(Me.RuntimePage)
        Me.Tabs.Controls.Add(Me.NetworkPage)
        Me.Tabs.Controls.Add(Me.TabPage1)
        Me.Tabs.Controls.Add(Me.StatPage)
        Me.Tabs.Controls.Add(Me.Misc)
        Me.Tabs.Location = New System.Drawing.Point(-4, 0)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedIndex = 0
        Me.Tabs.Size = New System.Drawing.Size(453, 219)
        Me.Tabs.TabIndex = 8
        '
        'RuntimePage
        '
        Me.RuntimePage.Controls.Add(Me.inBuffer_options_cbox)
        Me.RuntimePage.Controls.Add(Me.inputBufOption_label)
        Me.RuntimePage.Controls.Add(Me.HotSpot_sel)
        Me.RuntimePage.Controls.Add(Me.Label29)
        Me.RuntimePage.Controls.Add(Me.Label3)
        Me.RuntimePage.Controls.Add(Me.Label17)
        Me.RuntimePage.Controls.Add(Me.HotSpotTrafficRate)
        Me.RuntimePage.Controls.Add(Me.TrafficPatternSel)
        Me.RuntimePage.Controls.Add(Me.Label1)
        Me.RuntimePage.Controls.Add(Me.TrafficInjTypeSel)
        Me.RuntimePage.Controls.Add(Me.Label25)
        Me.RuntimePage.Controls.Add(Me.Label13)
        Me.RuntimePage.Controls.Add(Me.Label12)
        Me.RuntimePage.Controls.Add(Me.InjRate)
        Me.RuntimePage.Controls.Add(Me.CCperStep)
        Me.RuntimePage.Controls.Add(Me.Label2)
        Me.RuntimePage.Location = New System.Drawing.Point(4, 22)
        Me.RuntimePage.Name = "RuntimePage"
        Me.RuntimePage.Padding = New System.Windows.Forms.Padding(3)
        Me.RuntimePage.Size = New System.Drawing.Size(445, 193)
        Me.RuntimePage.TabIndex = 0
        Me.RuntimePage.Text = "Runtime Options"
        Me.RuntimePage.UseVisualStyleBackColor = True
        '
        'inBuffer_options_cbox
        '
        Me.inBuffer_options_cbox.FormattingEnabled = True
        Me.inBuffer_options_cbox.Items.AddRange(New Object() {"Drop packets generated at nodes with full input buffer", "Do not generate packets at nodes with full input buffer", "Unlimited buffer space at nodes for generated packets"})
        Me.inBuffer_options_cbox.Location = New System.Drawing.Point(144, 148)
        Me.inBuffer_options_cbox.Name = "inBuffer_options_cbox"
        Me.inBuffer_options_cbox.Size = New System.Drawing.Size(264, 21)
        Me.inBuffer_options_cbox.TabIndex = 58
        '
        'inputBufOption_label
        '
        Me.inputBufOption_label.AutoSize = True
        Me.inputBufOption_label.Location = New System.Drawing.Point(7, 152)
        Me.inputBufOption_label.Name = "inputBufOption_label"
        Me.inputBufOption_label.Size = New System.Drawing.Size(135, 13)
        Me.inputBufOption_label.TabIndex = 57
        Me.inputBufOption_label.Text = "Packet Generation Options"
        '
        'HotSpot_sel
        '
        Me.HotSpot_sel.Location = New System.Drawing.Point(341, 56)
        Me.HotSpot_sel.Name = "HotSpot_sel"
        Me.HotSpot_sel.Size = New System.Drawing.Size(46, 20)
        Me.HotSpot_sel.TabIndex = 53
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(254, 57)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(78, 13)
        Me.Label29.TabIndex = 52
        Me.Label29.Text = "Hot Spot Node"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(393, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "%"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(230, 25)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 50
        Me.Label17.Text = "Hotspot Traffic Rate"
        '
        'HotSpotTrafficRate
        '
        Me.HotSpotTrafficRate.Location = New System.Drawing.Point(343, 22)
        Me.HotSpotTrafficRate.Name = "HotSpotTrafficRate"
        Me.HotSpotTrafficRate.Size = New System.Drawing.Size(44, 20)
        Me.HotSpotTrafficRate.TabIndex = 49
        '
        'TrafficPatternSel
        '
        Me.TrafficPatternSel.FormattingEnabled = True
        Me.TrafficPatternSel.Items.AddRange(New Object() {"Uniform Random", "Tornado", "Bit Complement", "Hot Spot"})
        Me.TrafficPatternSel.Location = New System.Drawing.Point(85, 119)
        Me.TrafficPatternSel.Name = "TrafficPatternSel"
        Me.TrafficPatternSel.Size = New System.Drawing.Size(124, 21)
        Me.TrafficPatternSel.TabIndex = 48
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "Traffic Pattern"
        '
        'TrafficInjTypeSel
        '
        Me.TrafficInjTypeSel.FormattingEnabled = True
        Me.TrafficInjTypeSel.Items.AddRange(New Object() {"By Flit", "By Packet"})
        Me.TrafficInjTypeSel.Location = New System.Drawing.Point(87, 57)
        Me.TrafficInjTypeSel.Name = "TrafficInjTypeSel"
        Me.TrafficInjTypeSel.Size = New System.Drawing.Size(124, 21)
        Me.TrafficInjTypeSel.TabIndex = 46
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 60)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(74, 13)
        Me.Label25.TabIndex = 45
        Me.Label25.Text = "Injection Type"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(189, 91)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(15, 13)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "%"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 91)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(128, 13)
        Me.Label12.TabIndex = 43
        Me.Label12.Text = "Packet/Flit Injection Rate"
        '
        'InjRate
        '
        Me.InjRate.Location = New System.Drawing.Point(139, 88)
        Me.InjRate.Name = "InjRate"
        Me.InjRate.Size = New System.Drawing.Size(44, 20)
        Me.InjRate.TabIndex = 42
        '
        'CCperStep
        '
        Me.CCperStep.Location = New System.Drawing.Point(124, 25)
        Me.CCperStep.Name = "CCperStep"
        Me.CCperStep.Size = New System.Drawing.Size(62, 20)
        Me.CCperStep.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Clock Cycles per step"
        '
        'NetworkPage
        '
        Me.NetworkPage.Controls.Add(Me.PacketSize)
        Me.NetworkPage.Controls.Add(Me.Label28)
        Me.NetworkPage.Controls.Add(Me.FlitSize)
        Me.NetworkPage.Controls.Add(Me.Label27)
        Me.NetworkPage.Controls.Add(Me.PhitSize)
        Me.NetworkPage.Controls.Add(Me.Label6)
        Me.NetworkPage.Controls.Add(Me.LinkLatencyLabel)
        Me.NetworkPage.Controls.Add(Me.LinkLatency)
        Me.NetworkPage.Controls.Add(Me.RoutingSel)
        Me.NetworkPage.Controls.Add(Me.Label11)
        Me.NetworkPage.Controls.Add(Me.Label10)
        Me.NetworkPage.Controls.Add(Me.LinkSize)
        Me.NetworkPage.Controls.Add(Me.Label9)
        Me.NetworkPage.Controls.Add(Me.NodeSize)
        Me.NetworkPage.Controls.Add(Me.Label5)
        Me.NetworkPage.Controls.Add(Me.NumNodes)
        Me.NetworkPage.Controls.Add(Me.Label4)
        Me.NetworkPage.Controls.Add(Me.TopologySelect)
        Me.NetworkPage.Controls.Add(Me.TopologyLabel)
        Me.NetworkPage.Location = New System.Drawing.Point(4, 22)
        Me.NetworkPage.Name = "NetworkPage"
        Me.NetworkPage.Padding = New System.Windows.Forms.Padding(3)
        Me.NetworkPage.Size = New System.Drawing.Size(445, 193)
        Me.NetworkPage.TabIndex = 1
        Me.NetworkPage.Text = "Network Settings"
        Me.NetworkPage.UseVisualStyleBackColor = True
        '
        'PacketSize
        '
        Me.PacketSize.Location = New System.Drawing.Point(316, 133)
        Me.PacketSize.Name = "PacketSize"
        Me.PacketSize.Size = New System.Drawing.Size(68, 20)
        Me.PacketSize.TabIndex = 45
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(205, 135)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(100, 13)
        Me.Label28.TabIndex = 44
        Me.Label28.Text = "Packet Size (in bits)"
        '
        'FlitSize
        '
        Me.FlitSize.Location = New System.Drawing.Point(316, 106)
        Me.FlitSize.Name = "FlitSize"
        Me.FlitSize.Size = New System.Drawing.Size(68, 20)
        Me.FlitSize.TabIndex = 43
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(224, 106)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(79, 13)
        Me.Label27.TabIndex = 42
        Me.Label27.Text = "Flit Size (in bits)"
        '
        'PhitSize
        '
        Me.PhitSize.Location = New System.Drawing.Point(316, 78)
        Me.PhitSize.Name = "PhitSize"
        Me.PhitSize.Size = New System.Drawing.Size(68, 20)
        Me.PhitSize.TabIndex = 41
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(224, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Phit Size (in bits)"
        '
        'LinkLatencyLabel
        '
        Me.LinkLatencyLabel.AutoSize = True
        Me.LinkLatencyLabel.Location = New System.Drawing.Point(29, 83)
        Me.LinkLatencyLabel.Name = "LinkLatencyLabel"
        Me.LinkLatencyLabel.Size = New System.Drawing.Size(68, 13)
        Me.LinkLatencyLabel.TabIndex = 39
        Me.LinkLatencyLabel.Text = "Link Latency"
        '
        'LinkLatency
        '
        Me.LinkLatency.Location = New System.Drawing.Point(117, 81)
        Me.LinkLatency.Name = "LinkLatency"
        Me.LinkLatency.Size = New System.Drawing.Size(57, 20)
        Me.LinkLatency.TabIndex = 38
        '
        'RoutingSel
        '
        Me.RoutingSel.FormattingEnabled = True
        Me.RoutingSel.Items.AddRange(New Object() {"X - Y routing"})
        Me.RoutingSel.Location = New System.Drawing.Point(284, 34)
        Me.RoutingSel.Name = "RoutingSel"
        Me.RoutingSel.Size = New System.Drawing.Size(104, 21)
        Me.RoutingSel.TabIndex = 27
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(224, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Routing"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(29, 141)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Link Size"
        '
        'LinkSize
        '
        Me.LinkSize.Location = New System.Drawing.Point(117, 139)
        Me.LinkSize.Name = "LinkSize"
        Me.LinkSize.Size = New System.Drawing.Size(57, 20)
        Me.LinkSize.TabIndex = 24
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(29, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Node Size"
        '
        'NodeSize
        '
        Me.NodeSize.Location = New System.Drawing.Point(117, 113)
        Me.NodeSize.Name = "NodeSize"
        Me.NodeSize.Size = New System.Drawing.Size(57, 20)
        Me.NodeSize.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(26, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 13)
        Me.Label5.TabIndex = 20
        '
        'NumNodes
        '
        Me.NumNodes.FormattingEnabled = True
        Me.NumNodes.Items.AddRange(New Object() {"4", "9", "16"})
        Me.NumNodes.Location = New System.Drawing.Point(124, 44)
        Me.NumNodes.Name = "NumNodes"
        Me.NumNodes.Size = New System.Drawing.Size(50, 21)
        Me.NumNodes.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(26, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Number of Nodes"
        '
        'TopologySelect
        '
        Me.TopologySelect.FormattingEnabled = True
        Me.TopologySelect.Items.AddRange(New Object() {"Bus", "Mesh", "Torus", "Flattened Butterfly"})
        Me.TopologySelect.Location = New System.Drawing.Point(86, 15)
        Me.TopologySelect.Name = "TopologySelect"
        Me.TopologySelect.Size = New System.Drawing.Size(121, 21)
        Me.TopologySelect.TabIndex = 16
        '
        'TopologyLabel
        '
        Me.TopologyLabel.AutoSize = True
        Me.TopologyLabel.Location = New System.Drawing.Point(26, 16)
        Me.TopologyLabel.Name = "TopologyLabel"
        Me.TopologyLabel.Size = New System.Drawing.Size(51, 13)
        Me.TopologyLabel.TabIndex = 14
        Me.TopologyLabel.Text = "Topology"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label30)
        Me.TabPage1.Controls.Add(Me.PipelineTypeSel)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.creditbasedBox)
        Me.TabPage1.Controls.Add(Me.Label24)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.NumPipelineStagesBar)
        Me.TabPage1.Controls.Add(Me.BufferSize)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.FlowCntrlSel)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.BufferDesign)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(445, 193)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "Router MicroArchitecture"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(272, 180)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(0, 13)
        Me.Label30.TabIndex = 57
        '
        'PipelineTypeSel
        '
        Me.PipelineTypeSel.FormattingEnabled = True
        Me.PipelineTypeSel.Items.AddRange(New Object() {"Fixed Pipeline", "Flexible Pipeline"})
        Me.PipelineTypeSel.Location = New System.Drawing.Point(96, 102)
        Me.PipelineTypeSel.Name = "PipelineTypeSel"
        Me.PipelineTypeSel.Size = New System.Drawing.Size(104, 21)
        Me.PipelineTypeSel.TabIndex = 54
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(12, 106)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(71, 13)
        Me.Label26.TabIndex = 53
        Me.Label26.Text = "Pipeline Type"
        '
        'creditbasedBox
        '
        Me.creditbasedBox.AutoSize = True
        Me.creditbasedBox.Location = New System.Drawing.Point(225, 106)
        Me.creditbasedBox.Name = "creditbasedBox"
        Me.creditbasedBox.Size = New System.Drawing.Size(183, 17)
        Me.creditbasedBox.TabIndex = 52
        Me.creditbasedBox.Text = "Turn On credit-based flow control"
        Me.creditbasedBox.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Location = New System.Drawing.Point(301, 71)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(13, 13)
        Me.Label24.TabIndex = 51
        Me.Label24.Text = "2"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Location = New System.Drawing.Point(270, 71)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(13, 13)
        Me.Label23.TabIndex = 50
        Me.Label23.Text = "0"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Location = New System.Drawing.Point(316, 71)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(13, 13)
        Me.Label22.TabIndex = 49
        Me.Label22.Text = "3"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Location = New System.Drawing.Point(332, 71)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(13, 13)
        Me.Label21.TabIndex = 48
        Me.Label21.Text = "4"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Location = New System.Drawing.Point(347, 71)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(13, 13)
        Me.Label20.TabIndex = 47
        Me.Label20.Text = "5"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Location = New System.Drawing.Point(285, 71)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(13, 13)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = "1"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(251, 15)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(132, 13)
        Me.Label18.TabIndex = 45
        Me.Label18.Text = "Number of Pipeline Stages"
        '
        'NumPipelineStagesBar
        '
        Me.NumPipelineStagesBar.LargeChange = 1
        Me.NumPipelineStagesBar.Location = New System.Drawing.Point(263, 42)
        Me.NumPipelineStagesBar.Maximum = 5
        Me.NumPipelineStagesBar.Name = "NumPipelineStagesBar"
        Me.NumPipelineStagesBar.Size = New System.Drawing.Size(104, 45)
        Me.NumPipelineStagesBar.TabIndex = 44
        Me.NumPipelineStagesBar.Value = 4
        '
        'BufferSize
        '
        Me.BufferSize.Location = New System.Drawing.Point(96, 40)
        Me.BufferSize.Name = "BufferSize"
        Me.BufferSize.Size = New System.Drawing.Size(44, 20)
        Me.BufferSize.TabIndex = 43
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(21, 43)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 13)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Buffer Size"
        '
        'FlowCntrlSel
        '
        Me.FlowCntrlSel.FormattingEnabled = True
        Me.FlowCntrlSel.Items.AddRange(New Object() {"Round Robin", "Priority", "Wormhole"})
        Me.FlowCntrlSel.Location = New System.Drawing.Point(96, 71)
        Me.FlowCntrlSel.Name = "FlowCntrlSel"
        Me.FlowCntrlSel.Size = New System.Drawing.Size(104, 21)
        Me.FlowCntrlSel.TabIndex = 41
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 75)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 13)
        Me.Label15.TabIndex = 40
        Me.Label15.Text = "Flow Control"
        '
        'BufferDesign
        '
        Me.BufferDesign.FormattingEnabled = True
        Me.BufferDesign.Items.AddRange(New Object() {"1 shared buffer", "reserved", "reserved", "#buffers = #inputs", "reserved", "reserved"})
        Me.BufferDesign.Location = New System.Drawing.Point(96, 13)
        Me.BufferDesign.Name = "BufferDesign"
        Me.BufferDesign.Size = New System.Drawing.Size(104, 21)
        Me.BufferDesign.TabIndex = 39
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 13)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "Buffer Design"
        '
        'StatPage
        '
        Me.StatPage.Controls.Add(Me.DroppedMsgsBox)
        Me.StatPage.Controls.Add(Me.Label8)
        Me.StatPage.Controls.Add(Me.Label7)
        Me.StatPage.Controls.Add(Me.bwBox)
        Me.StatPage.Controls.Add(Me.ThroughputBox)
        Me.StatPage.Controls.Add(Me.AreaBox)
        Me.StatPage.Controls.Add(Me.PowerBox)
        Me.StatPage.Controls.Add(Me.HopsBox)
        Me.StatPage.Controls.Add(Me.CyclesBox)
        Me.StatPage.Location = New System.Drawing.Point(4, 22)
        Me.StatPage.Name = "StatPage"
        Me.StatPage.Padding = New System.Windows.Forms.Padding(3)
        Me.StatPage.Size = New System.Drawing.Size(445, 193)
        Me.StatPage.TabIndex = 2
        Me.StatPage.Text = "Stat Window"
        Me.StatPage.UseVisualStyleBackColor = True
        '
        'DroppedMsgsBox
        '
        Me.DroppedMsgsBox.AutoSize = True
        Me.DroppedMsgsBox.Location = New System.Drawing.Point(232, 92)
        Me.DroppedMsgsBox.Name = "DroppedMsgsBox"
        Me.DroppedMsgsBox.Size = New System.Drawing.Size(88, 17)
        Me.DroppedMsgsBox.TabIndex = 8
        Me.DroppedMsgsBox.Text = "Dropped Flits"
        Me.DroppedMsgsBox.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(21, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Other Statistics"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(21, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Latency Statistics"
        '
        'bwBox
        '
        Me.bwBox.AutoSize = True
        Me.bwBox.Location = New System.Drawing.Point(24, 92)
        Me.bwBox.Name = "bwBox"
        Me.bwBox.Size = New System.Drawing.Size(76, 17)
        Me.bwBox.TabIndex = 5
        Me.bwBox.Text = "Bandwidth"
        Me.bwBox.UseVisualStyleBackColor = True
        '
        'ThroughputBox
        '
        Me.ThroughputBox.AutoSize = True
        Me.ThroughputBox.Location = New System.Drawing.Point(132, 92)
        Me.ThroughputBox.Name = "ThroughputBox"
        Me.ThroughputBox.Size = New System.Drawing.Size(81, 17)
        Me.ThroughputBox.TabIndex = 4
        Me.ThroughputBox.Text = "Throughput"
        Me.ThroughputBox.UseVisualStyleBackColor = True
        '
        'AreaBox
        '
        Me.AreaBox.AutoSize = True
        Me.AreaBox.Location = New System.Drawing.Point(24, 126)
        Me.AreaBox.Name = "AreaBox"
        Me.AreaBox.Size = New System.Drawing.Size(48, 17)
        Me.AreaBox.TabIndex = 3
        Me.AreaBox.Text = "Area"
        Me.AreaBox.UseVisualStyleBackColor = True
        '
        'PowerBox
        '
        Me.PowerBox.AutoSize = True
        Me.PowerBox.Location = New System.Drawing.Point(132, 126)
        Me.PowerBox.Name = "PowerBox"
        Me.PowerBox.Size = New System.Drawing.Size(56, 17)
        Me.PowerBox.TabIndex = 2
        Me.PowerBox.Text = "Power"
        Me.PowerBox.UseVisualStyleBackColor = True
        '
        'HopsBox
        '
        Me.HopsBox.AutoSize = True
        Me.HopsBox.Location = New System.Drawing.Point(132, 36)
        Me.HopsBox.Name = "HopsBox"
        Me.HopsBox.Size = New System.Drawing.Size(51, 17)
        Me.HopsBox.TabIndex = 1
        Me.HopsBox.Text = "Hops"
        Me.HopsBox.UseVisualStyleBackColor = True
        '
        'CyclesBox
        '
        Me.CyclesBox.AutoSize = True
        Me.CyclesBox.Location = New System.Drawing.Point(29, 36)
        Me.CyclesBox.Name = "CyclesBox"
        Me.CyclesBox.Size = New System.Drawing.Size(87, 17)
        Me.CyclesBox.TabIndex = 0
        Me.CyclesBox.Text = "Clock Cycles"
        Me.CyclesBox.UseVisualStyleBackColor = True
        '
        'Misc
        '
        Me.Misc.Controls.Add(Me.StartUpWindowEnable)
        Me.Misc.Location = New System.Drawing.Point(4, 22)
        Me.Misc.Name = "Misc"
        Me.Misc.Padding = New System.Windows.Forms.Padding(3)
        Me.Misc.Size = New System.Drawing.Size(445, 193)
        Me.Misc.TabIndex = 4
        Me.Misc.Text = "Misc."
        Me.Misc.UseVisualStyleBackColor = True
        '
        'StartUpWindowEnable
        '
        Me.StartUpWindowEnable.AutoSize = True
        Me.StartUpWindowEnable.Location = New System.Drawing.Point(25, 19)
        Me.StartUpWindowEnable.Name = "StartUpWindowEnable"
        Me.StartUpWindowEnable.Size = New System.Drawing.Size(211, 17)
        Me.StartUpWindowEnable.TabIndex = 1
        Me.StartUpWindowEnable.Text = "Display Information Window at Start Up"
        Me.StartUpWindowEnable.UseVisualStyleBackColor = True
        '
        'Properties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 262)
        Me.Controls.Add(Me.Tabs)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Name = "Properties"
        Me.Text = "Simulation Properties"
        Me.Tabs.ResumeLayout(False)
        Me.RuntimePage.ResumeLayout(False)
        Me.RuntimePage.PerformLayout()
        Me.NetworkPage.ResumeLayout(False)
        Me.NetworkPage.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.NumPipelineStagesBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatPage.ResumeLayout(False)
        Me.StatPage.PerformLayout()
        Me.Misc.ResumeLayout(False)
        Me.Misc.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Tabs As System.Windows.Forms.TabControl
    Friend WithEvents RuntimePage As System.Windows.Forms.TabPage
    Friend WithEvents NetworkPage As System.Windows.Forms.TabPage
    Friend WithEvents TopologyLabel As System.Windows.Forms.Label
    Friend WithEvents TopologySelect As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumNodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents StatPage As System.Windows.Forms.TabPage
    Friend WithEvents CyclesBox As System.Windows.Forms.CheckBox
    Friend WithEvents ThroughputBox As System.Windows.Forms.CheckBox
    Friend WithEvents AreaBox As System.Windows.Forms.CheckBox
    Friend WithEvents PowerBox As System.Windows.Forms.CheckBox
    Friend WithEvents HopsBox As System.Windows.Forms.CheckBox
    Friend WithEvents bwBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LinkSize As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NodeSize As System.Windows.Forms.TextBox
    Friend WithEvents RoutingSel As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LinkLatencyLabel As System.Windows.Forms.Label
    Friend WithEvents LinkLatency As System.Windows.Forms.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents BufferSize As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents FlowCntrlSel As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents BufferDesign As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DroppedMsgsBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents NumPipelineStagesBar As System.Windows.Forms.TrackBar
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents creditbasedBox As System.Windows.Forms.CheckBox
    Friend WithEvents PipelineTypeSel As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TrafficInjTypeSel As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents InjRate As System.Windows.Forms.TextBox
    Friend WithEvents TrafficPatternSel As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents HotSpotTrafficRate As System.Windows.Forms.TextBox
    Friend WithEvents PacketSize As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents FlitSize As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents PhitSize As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents HotSpot_sel As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CCperStep As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents inBuffer_options_cbox As System.Windows.Forms.ComboBox
    Friend WithEvents inputBufOption_label As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Misc As System.Windows.Forms.TabPage
    Friend WithEvents StartUpWindowEnable As System.Windows.Forms.CheckBox
End Class
