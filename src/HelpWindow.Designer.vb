<global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelpWindow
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
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ReadingText = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.TitleText = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'ReadingText
        '
        Me.ReadingText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ReadingText.Location = New System.Drawing.Point(0, 71)
        Me.ReadingText.Name = "ReadingText"
        Me.ReadingText.Size = New System.Drawing.Size(601, 219)
        Me.ReadingText.TabIndex = 0
        Me.ReadingText.Text = "<Enter Reading Material Here>"
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RichTextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox2.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(601, 39)
        Me.RichTextBox2.TabIndex = 1
        Me.RichTextBox2.Text = "Educational Network On-Chip  Simulator Reading Material"
        '
        'TitleText
        '
        Me.TitleText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TitleText.Font = New System.Drawing.Font("Candara", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleText.Location = New System.Drawing.Point(0, 45)
        Me.TitleText.Name = "TitleText"
        Me.TitleText.Size = New System.Drawing.Size(601, 26)
        Me.TitleText.TabIndex = 2
        Me.TitleText.Text = "<enter title here>"
        '
        'HelpWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(601, 290)
        Me.Controls.Add(Me.TitleText)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.ReadingText)
        Me.Name = "HelpWindow"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ReadingText As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents TitleText As System.Windows.Forms.RichTextBox
End Class
