<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Router
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.NodePic = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.NodePic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NodePic
        '
        Me.NodePic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NodePic.InitialImage = Nothing
        Me.NodePic.Location = New System.Drawing.Point(0, 0)
        Me.NodePic.Name = "NodePic"
        Me.NodePic.Size = New System.Drawing.Size(40, 40)
        Me.NodePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.NodePic.TabIndex = 0
        Me.NodePic.TabStop = False
        '
        'Node
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.NodePic)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "Node"
        Me.Size = New System.Drawing.Size(40, 40)
        Me.ToolTip1.SetToolTip(Me, """Node""")
        CType(Me.NodePic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NodePic As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
