''' <summary>
''' Lists the network's connections; MDIParent1 fills RichTextBox1 when it opens the window.
''' </summary>
Public Class NetworkInformation

End Class
