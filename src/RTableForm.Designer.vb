<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RTableForm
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Destination = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NextHop = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Destination, Me.NextHop})
        Me.DataGridView1.Location = New System.Drawing.Point(41, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(167, 321)
        Me.DataGridView1.TabIndex = 0
        '
        'Destination
        '
        Me.Destination.HeaderText = "Dest"
        Me.Destination.Name = "Destination"
        Me.Destination.ReadOnly = True
        Me.Destination.ToolTipText = "Destination Address"
        Me.Destination.Width = 50
        '
        'NextHop
        '
        Me.NextHop.HeaderText = "LinkOut"
        Me.NextHop.Name = "NextHop"
        Me.NextHop.ReadOnly = True
        Me.NextHop.ToolTipText = "Next Hop (LinkID)"
        Me.NextHop.Width = 75
        '
        'RTableForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(256, 321)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "RTableForm"
        Me.Text = "Routing Table"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Destination As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NextHop As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
