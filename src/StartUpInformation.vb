''' <summary>
''' Startup welcome dialog: on load it builds one multi-line message and shows it in a label, and
''' the OK button closes it, first turning off the StartUpWindowEnable setting when the checkbox is
''' ticked.
''' </summary>
Public Class StartUpInformation

    Private Sub StartUpInformation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim message As String
        message = "Welcome to The Educational Network on Chip Simulator (ENoCs)" & vbNewLine & vbNewLine

        ' Each piece ends with vbNewLine where a line break is wanted, and a pair of vbNewLine
        ' gives a blank line between sections.
        message = message & "To begin simulations with the current network settings, press the green arrow " & vbNewLine
        message = message & "in the toolbar. To change the network settings to the desired configuration, " & vbNewLine
        message = message & "select Edit -> Properties." & vbNewLine & vbNewLine

        message = message & "The current version of ENoCs is incomplete. The following features are not " & vbNewLine
        message = message & "available or limited." & vbNewLine
        message = message & "1. Network can reach deadlock wtih x,y routing (shouldn't occur)" & vbNewLine
        message = message & "2. Only the basic information is available in the packet info window" & vbNewLine
        message = message & "3. The help information is currently missing" & vbNewLine
        message = message & "4. Virtual Channels have not yet been implemented" & vbNewLine
        message = message & "5. The Ring topology has not yet been implemented" & vbNewLine
        message = message & vbNewLine & "User Tip: During simulation, clicking on a node will open up the router " & vbNewLine
        message = message & "information within that node. Clicking on the flits within the router information " & vbNewLine
        message = message & "window will open up the packet information window for that flit."
        message = message & vbNewLine & "Enjoy!"
        Me.Label1.Text = message
    End Sub


    Private Sub OKbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKbutton.Click
        ' An unticked checkbox leaves StartUpWindowEnable as it was, because this code only ever
        ' clears the setting and never sets it back to True.
        If Me.CheckBox1.Checked Then
            My.Settings.StartUpWindowEnable = False
        End If
        Me.Close()
    End Sub
End Class
