' Shows one flit's source, destination and packet ID in a small form and draws outlines around
' them. Load copies the fields of the public flit into labels and into the single entry of a view
' table. Paint draws a box around the value labels and, when the injection type setting is 1, a
' strip of flit cells with this flit's cell filled. The button reloads the labels from the
' selected view and forces a repaint.
Imports System.Drawing.Graphics

Public Class FlitInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be set by the caller before the form loads, because Load reads its fields straight
    ''' away.
    ''' </summary>
    Public flit As Flit
    Private Structure FlitInfoView
        Public ViewString As String
        Public field1_name As String
        Public field2_name As String
        Public field3_name As String
        Public field1_Value As String
        Public field2_Value As String
        Public field3_Value As String
    End Structure
    Const numViews As Integer = 1
    ''' <summary>
    ''' Declared with upper bound numViews, so it holds two entries, index 0 and 1; Load fills only
    ''' index 0.
    ''' </summary>
    Dim MyViews(numViews) As FlitInfoView
    Dim viewSelect As Integer = 0


    Private Sub FlitInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'initialise first view

        Label4.Text = flit.source
        Label5.Text = flit.destination
        Label6.Text = flit.packetID

        Label8.Text = "General View"
        MyViews(0).ViewString = "General View"
        MyViews(0).field1_name = "Source"
        MyViews(0).field2_name = "Dest"
        MyViews(0).field3_name = "PacketID"

        MyViews(0).field1_Value = flit.source
        MyViews(0).field2_Value = flit.destination
        MyViews(0).field3_Value = flit.packetID

    End Sub

    Private Sub FlitInfo_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim pen1 As New Pen(Color.Black, 1)
        'brush to define filling the box
        Dim myBrush As New SolidBrush(Color.Black)
        Dim drawing_surface As Graphics
        Dim packetbox_top, packetbox_bottom, packetbox_right As Integer
        Dim packetView_top, packetView_bottom As Integer
        Dim numFlits, flitwidth, i As Integer

        ' The box sits 3 pixels above and below Label4 and runs 30 pixels past the right edge of
        ' Label6.
        packetbox_top = Label4.Top - 3
        packetbox_bottom = Label4.Top + Label4.Height + 3
        packetbox_right = Label6.Left + Label6.Width + 30

        ' From the current settings, not this flit's packet, counted as Node.newPacket counts
        ' them: 10 / 4 gives 3.
        numFlits = Math.Ceiling(My.Settings.packetsize / My.Settings.flitsize)

        ' Draws straight onto the form rather than through e.Graphics, so the surface is disposed
        ' by hand at the end.
        drawing_surface = CreateGraphics()
        'draw top line
        drawing_surface.DrawLine(pen1, Label4.Left, packetbox_top, packetbox_right, packetbox_top)
        'draw bottom line
        drawing_surface.DrawLine(pen1, Label4.Left, packetbox_bottom, packetbox_right, packetbox_bottom)
        'draw left line
        drawing_surface.DrawLine(pen1, Label4.Left - 1, packetbox_top, Label4.Left - 1, packetbox_bottom)
        'draw Label5 seperator line
        drawing_surface.DrawLine(pen1, Label5.Left - 1, packetbox_top, Label5.Left - 1, packetbox_bottom)
        'draw Label6 seperator line
        drawing_surface.DrawLine(pen1, Label6.Left - 1, packetbox_top, Label6.Left - 1, packetbox_bottom)
        'draw right line
        drawing_surface.DrawLine(pen1, packetbox_right, packetbox_top, packetbox_right, packetbox_bottom)
        'draw text "Flit Info"
        drawing_surface.DrawString("Flit Info", DefaultFont, myBrush, packetbox_right + 5, packetbox_top)

        'draw the packet view of trace window
        If My.Settings.InjectionType = 1 Then
            'packet view
            packetbox_right = packetbox_right + 30
            ' The strip spans 25 to 40 pixels below the bottom of Label4, so it is 15 pixels high.
            packetView_top = Label4.Top + Label4.Height + 25
            packetView_bottom = Label4.Top + Label4.Height + 40
            drawing_surface.DrawLine(pen1, Label4.Left, packetView_top, packetbox_right, packetView_top)
            drawing_surface.DrawLine(pen1, Label4.Left, packetView_bottom, packetbox_right, packetView_bottom)
            drawing_surface.DrawLine(pen1, Label4.Left - 1, packetView_top, Label4.Left - 1, packetView_bottom)

            ' Integer division splits the widened box evenly: a width of 200 with 3 flits gives
            ' cells 66 pixels wide, with the remainder left past the last divider.
            flitwidth = (packetbox_right - (Label4.Left - 1)) \ numFlits
            For i = 1 To numFlits
                drawing_surface.DrawLine(pen1, Label4.Left + flitwidth * i, packetView_top, Label4.Left + flitwidth * i, packetView_bottom)
                ' Sequence numbers count from 0 while i counts from 1, so cell i - 1 is the one
                ' filled for this flit.
                If flit.seqNum = (i - 1) Then
                    drawing_surface.FillRectangle(myBrush, Label4.Left + flitwidth * (i - 1), packetView_top, flitwidth, (packetView_bottom - packetView_top))
                    ' These two lines join the bottom corners of the label box to the filled cell;
                    ' packetbox_right - 30 undoes the widening above to reach the box's original
                    ' right edge.
                    drawing_surface.DrawLine(pen1, Label4.Left - 1, packetbox_bottom + 3, Label4.Left + flitwidth * (i - 1) - 1, packetView_top - 3)
                    drawing_surface.DrawLine(pen1, packetbox_right - 30, packetbox_bottom + 3, Label4.Left + flitwidth * i, packetView_top - 3)
                End If
                drawing_surface.DrawString("Flit" + (i - 1).ToString, DefaultFont, myBrush, Label4.Left + flitwidth * (i - 1), packetView_bottom + 3)
            Next
            drawing_surface.DrawString("Packet View", DefaultFont, myBrush, packetbox_right + 5, packetView_top)
        End If
        drawing_surface.Dispose()
        pen1.Dispose()
        myBrush.Dispose()

    End Sub

    Private Sub drawGraphics()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim CurrentView As FlitInfoView
        Dim drawingSurface As Graphics
        ' With numViews at 1, (0 + 1) Mod 1 is 0, so view 0 stays selected on every click.
        viewSelect = (viewSelect + 1) Mod numViews

        'capture the current View to draw
        CurrentView = MyViews(viewSelect)

        'update labels with relevant fieldnames
        Label1.Text = CurrentView.field1_name
        Label2.Text = CurrentView.field2_name
        Label3.Text = CurrentView.field3_name

        'update labels with relevant values
        Label4.Text = CurrentView.field1_Value
        Label5.Text = CurrentView.field2_Value
        Label6.Text = CurrentView.field3_Value

        'update view description
        Label8.Text = CurrentView.ViewString

        'Draw Graphics
        drawingSurface = CreateGraphics()
        ' Clearing wipes the earlier outlines, and Refresh raises Paint so they are drawn again
        ' around the new label text.
        drawingSurface.Clear(BackColor)
        drawingSurface.Dispose()
        Refresh()

    End Sub
End Class
