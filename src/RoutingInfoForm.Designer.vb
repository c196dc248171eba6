<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoutingInfoForm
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
        Me.crossbar_switch = New System.Windows.Forms.PictureBox()
        Me.RouteComp_box = New System.Windows.Forms.PictureBox()
        Me.RouteComp_label = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RoutingTableButton = New System.Windows.Forms.Button()
        Me.InputLinksLabel = New System.Windows.Forms.Label()
        Me.OutLinksLabel = New System.Windows.Forms.Label()
        CType(Me.crossbar_switch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RouteComp_box, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'crossbar_switch
        '
        Me.crossbar_switch.Image = My.Resources.Resources.Router_microarch
        Me.crossbar_switch.Location = New System.Drawing.Point(157, 8)
        Me.crossbar_switch.Name = "crossbar_switch"
        Me.crossbar_switch.Size = New System.Drawing.Size(92, 223)
        Me.crossbar_switch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.crossbar_switch.TabIndex = 2
        Me.crossbar_switch.TabStop = False
        '
        'RouteComp_box
        '
        Me.RouteComp_box.BackColor = System.Drawing.Color.White
        Me.RouteComp_box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RouteComp_box.Location = New System.Drawing.Point(17, 5)
        Me.RouteComp_box.Name = "RouteComp_box"
        Me.RouteComp_box.Size = New System.Drawing.Size(91, 40)
        Me.RouteComp_box.TabIndex = 3
        Me.RouteComp_box.TabStop = False
        '
        'RouteComp_label
        '
        Me.RouteComp_label.AutoSize = True
        Me.RouteComp_label.BackColor = System.Drawing.Color.White
        Me.RouteComp_label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RouteComp_label.Location = New System.Drawing.Point(24, 11)
        Me.RouteComp_label.Name = "RouteComp_label"
        Me.RouteComp_label.Size = New System.Drawing.Size(77, 26)
        Me.RouteComp_label.TabIndex = 5
        Me.RouteComp_label.Text = "Route " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Computation"
        Me.RouteComp_label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(259, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "NodeLabel"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(330, 268)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'RoutingTableButton
        '
        Me.RoutingTableButton.Location = New System.Drawing.Point(114, 12)
        Me.RoutingTableButton.Name = "RoutingTableButton"
        Me.RoutingTableButton.Size = New System.Drawing.Size(37, 33)
        Me.RoutingTableButton.TabIndex = 8
        Me.RoutingTableButton.Text = "R-Table"
        Me.RoutingTableButton.UseVisualStyleBackColor = True
        '
        'InputLinksLabel
        '
        Me.InputLinksLabel.AutoSize = True
        Me.InputLinksLabel.Location = New System.Drawing.Point(-3, 48)
        Me.InputLinksLabel.Name = "InputLinksLabel"
        Me.InputLinksLabel.Size = New System.Drawing.Size(65, 13)
        Me.InputLinksLabel.TabIndex = 9
        Me.InputLinksLabel.Text = "Input Nodes"
        '
        'OutLinksLabel
        '
        Me.OutLinksLabel.AutoSize = True
        Me.OutLinksLabel.Location = New System.Drawing.Point(251, 48)
        Me.OutLinksLabel.Name = "OutLinksLabel"
        Me.OutLinksLabel.Size = New System.Drawing.Size(73, 13)
        Me.OutLinksLabel.TabIndex = 10
        Me.OutLinksLabel.Text = "Output Nodes"
        '
        'RoutingInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 268)
        Me.Controls.Add(Me.OutLinksLabel)
        Me.Controls.Add(Me.InputLinksLabel)
        Me.Controls.Add(Me.RoutingTableButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RouteComp_label)
        Me.Controls.Add(Me.RouteComp_box)
        Me.Controls.Add(Me.crossbar_switch)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "RoutingInfoForm"
        Me.Text = "Router Information"
        CType(Me.crossbar_switch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RouteComp_box, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents crossbar_switch As System.Windows.Forms.PictureBox
    Friend WithEvents RouteComp_box As System.Windows.Forms.PictureBox
    Friend WithEvents RouteComp_label As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RoutingTableButton As System.Windows.Forms.Button
    Public WithEvents InputLinksLabel As System.Windows.Forms.Label
    Public WithEvents OutLinksLabel As System.Windows.Forms.Label
End Class
