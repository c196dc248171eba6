' Draws one router's state in a window: its input buffers, pipeline stages, output links and
' credit counts, all read from the Router held in nodeIN. The caller must set nodeIN before the
' form loads. Load then derives the buffer count, VC count and slot array size, paintsize_init
' scales row heights to fit beside the crossbar, and addFlitControls lays clickable flit controls
' over the drawn tiles. PictureBox1_Paint redraws everything from the router's current state on
' each paint, while updateFlitControls re-points the existing controls at the current flits.
' Clicking a control opens its flit through the MDI parent, and the label and button open help
' text or the routing table.
Imports System.Drawing.Drawing2D
Imports System.IO

Public Class RoutingInfoForm

    Dim g As Graphics
    Dim inputbox_height As Integer
    Dim space As Integer
    Dim VCheight As Integer
    Dim VCspace As Integer
    Dim VC_Yposition As Integer
    Dim graphicsLength As Integer
    ''' <summary>
    ''' Full-scale height in pixels of one buffer row before paintsize_init shrinks it;
    ''' PictureBox1_Paint also uses it as the length of each output arrow.
    ''' </summary>
    Private Const maxBufferHeight As Integer = 40
    Public Shared isDragging As Boolean = False

    Public Shared currentX As Integer
    Public Shared currentY As Integer

    Private numFlitsinBufprev() As Integer = {0, 0, 0, 0, 0}
    ''' <summary>
    ''' Set by getLinkDirection once it hands out Top or Left, so each of those is returned at most
    ''' once per form instance and later matches get Bottom or Right.
    ''' </summary>
    Private topLinkFound As Boolean = False
    Private leftLinkFound As Boolean = False

    Private Sub RouteComp_label_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles RouteComp_label.MouseDoubleClick
        ' Reading in ReadMe file and setting textboxes to data
        Dim myText As String
        Dim urlfile As String

        Dim child = New HelpWindow
        ' The help text is read from the Reading_Material folder under the application's base
        ' directory.
        urlfile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reading_Material", "Route_Computation.txt")

        myText = File.ReadAllText(urlfile)

        child.TitleText.Text = "Route Computation"
        child.ReadingText.Text = myText

        child.Show()
    End Sub

    Private Sub RouteComp_label_Paint(sender As Object, e As PaintEventArgs) Handles RouteComp_label.Paint
        ' Rebuilt on every paint so the label always shows two lines; vbCr & vbLf forms the
        ' Windows line break.
        RouteComp_label.Text = "Route" & vbCr & vbLf & "Computation"
    End Sub

    ''' <summary>
    ''' Virtual channels per buffer, 1 to 3, set in Load from buffertype Mod 3; paintsize_init
    ''' divides by it, so it must be set first.
    ''' </summary>
    Dim numVCs As Integer
    ''' <summary>
    ''' Creates the clickable controls once. Tiles are placed right to left, so tile 0 of each
    ''' buffer sits at the rightmost slot, matching the order PictureBox1_Paint draws them. Row
    ''' spacing follows the rows PictureBox1_Paint draws, with one VC or more.
    ''' </summary>
    Private Sub addFlitControls()
        Dim flits_xL As Integer    'top left x and y coordinate of flit control
        Dim flits_yT As Integer
        Dim counter As Integer

        flitCntrlCount = 0
        ' 65 is the y_start of PictureBox1_Paint, and VCspace is the gap above the first lane, so
        ' the first row of controls lines up with the first drawn lane.
        flits_yT = 65 + VCspace

        For row = 0 To numbuffers - 1
            ' x of the rightmost tile: with buffersize 4 the tiles go at 80, 70, 60 and 50, so
            ' tile 0 is on the right and tile 3 at the left edge.
            flits_xL = 50 + 10 * (buffersize - 1)
            For tile = 0 To buffersize - 1
                bufferSlots(flitCntrlCount) = New flit_userCntrl()
                With bufferSlots(flitCntrlCount)
                    .Left = flits_xL
                    .Top = flits_yT
                    .Height = VCheight
                    .Width = 10
                End With

                ' Empty slots keep the default cursor and a Nothing flit, which
                ' Flit_userCntrClick_Event reports as an empty slot.
                If nodeIN.buffer(row).b(tile) Is Nothing Then
                    bufferSlots(flitCntrlCount).Cursor = Cursors.Default
                    bufferSlots(flitCntrlCount).flit = Nothing
                Else
                    bufferSlots(flitCntrlCount).Cursor = Cursors.Hand
                    bufferSlots(flitCntrlCount).flit = nodeIN.buffer(row).b(tile)
                End If

                PictureBox1.Controls.Add(bufferSlots(flitCntrlCount))
                AddHandler bufferSlots(flitCntrlCount).PictureBox1.Click, AddressOf Flit_userCntrClick_Event
                flitCntrlCount += 1
                flits_xL -= 10
            Next

            ' With one VC PictureBox1_Paint also moves each row down by VCspace.
            flits_yT = flits_yT + inputbox_height + space + If(numVCs > 1, 0, VCspace)
        Next

        ' Pipeline controls follow all buffer tiles in bufferSlots; pipelinestage is 1-based,
        ' while the boxes step 20 px right from crossbar_switch.Left + 10, the same boxes
        ' PictureBox1_Paint draws.
        For counter = 1 To nodeIN.numPipelineStages
            bufferSlots(flitCntrlCount) = New flit_userCntrl()
            With bufferSlots(flitCntrlCount)
                .Left = crossbar_switch.Left + 10 + 20 * (counter - 1)
                .Top = crossbar_switch.Bottom + 10
                .Height = 20
                .Width = 20
            End With

            If nodeIN.pipelinestage(counter) Is Nothing Then
                bufferSlots(flitCntrlCount).Cursor = Cursors.Default
                bufferSlots(flitCntrlCount).flit = Nothing
            Else
                bufferSlots(flitCntrlCount).Cursor = Cursors.Hand
                bufferSlots(flitCntrlCount).flit = nodeIN.pipelinestage(counter)
            End If

            PictureBox1.Controls.Add(bufferSlots(flitCntrlCount))
            AddHandler bufferSlots(flitCntrlCount).PictureBox1.Click, AddressOf Flit_userCntrClick_Event
            flitCntrlCount += 1
        Next

        controlsAdded = True
    End Sub

    ''' <summary>
    ''' Re-points the controls made by addFlitControls at the router's current flits without
    ''' recreating them. It walks bufferSlots in the same row, tile and stage order, so it must run
    ''' only after addFlitControls has filled the array, and any change to that order must be made
    ''' in both methods.
    ''' </summary>
    Public Sub updateFlitControls()
        Dim flits_xL As Integer    'top left x and y coordinate of flit control
        Dim flits_yT As Integer
        Dim counter As Integer

        flitCntrlCount = 0
        flits_yT = 65 + VCspace

        For row = 0 To numbuffers - 1
            flits_xL = 50 + 10 * (buffersize - 1)
            For tile = 0 To buffersize - 1
                If nodeIN.buffer(row).b(tile) Is Nothing Then
                    bufferSlots(flitCntrlCount).Cursor = Cursors.Default
                    bufferSlots(flitCntrlCount).flit = Nothing
                Else
                    bufferSlots(flitCntrlCount).Cursor = Cursors.Hand
                    bufferSlots(flitCntrlCount).flit = nodeIN.buffer(row).b(tile)
                End If

                flitCntrlCount += 1
                flits_xL -= 10
            Next

            flits_yT = flits_yT + inputbox_height + space
        Next

        For counter = 1 To nodeIN.numPipelineStages
            If nodeIN.pipelinestage(counter) Is Nothing Then
                bufferSlots(flitCntrlCount).Cursor = Cursors.Default
                bufferSlots(flitCntrlCount).flit = Nothing
            Else
                bufferSlots(flitCntrlCount).Cursor = Cursors.Hand
                bufferSlots(flitCntrlCount).flit = nodeIN.pipelinestage(counter)
            End If

            flitCntrlCount += 1
        Next

    End Sub

    ''' <summary>
    ''' Returns a side name for an incoming link of a square mesh whose side is the square root of
    ''' NumNodes; a nonzero incomingLinks entry gives an empty string, and the halfMesh comparison
    ''' picks the Top/Bottom or Left/Right pair. Top goes only to a node past the first row and Left
    ''' only to a node outside the first column, each once per form: for 16 nodes, node 5 can get
    ''' either, while node 0 always gets Bottom or Right.
    ''' </summary>
    Private Function getLinkDirection(ByVal linkCount As Integer)
        Dim direction As String
        Dim halfMesh As Integer
        Dim MESHSIZE As Integer

        MESHSIZE = My.Settings.NumNodes
        halfMesh = (numLinks = Math.Sqrt(MESHSIZE) * (Math.Sqrt(MESHSIZE) - 1))


        If incomingLinks(linkCount) <> 0 Then
            direction = ""
        ElseIf incomingLinks(linkCount) > (halfMesh / 2) Then
            If nodeID >= Math.Sqrt(MESHSIZE) And Not topLinkFound Then
                direction = "Top"
                topLinkFound = True
            Else
                direction = "Bottom"
            End If
        Else

            If nodeID Mod Math.Sqrt(MESHSIZE) <> 0 And Not leftLinkFound Then
                direction = "Left"
                leftLinkFound = True
            Else
                direction = "Right"
            End If
        End If

        Return direction
    End Function


    ''' <summary>
    ''' Router shown by this form; it must be set before Load, which reads its buffer and pipeline
    ''' settings.
    ''' </summary>
    Public nodeIN As Router
    Public incomingLinks() As Integer
    ''' <summary>
    ''' Row height scale, starting at 1 and lowered in 0.05 steps by paintsize_init until the buffer
    ''' rows fit.
    ''' </summary>
    Dim bufferSizeCntrl As Double = 1
    ''' <summary>
    ''' One control per buffer tile plus one per pipeline stage; Load resizes it before
    ''' addFlitControls fills it.
    ''' </summary>
    Public bufferSlots(0) As flit_userCntrl
    Public nodeID As Integer
    Public nodesize As Integer
    Dim flitCntrlCount As Integer = 0
    Dim controlsAdded As Boolean = False
    Dim buffersize As Integer
    Public numLinks As Integer
    Dim numbuffers As Integer


    Private Sub RoutingInfoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        buffersize = nodeIN.buffersize
        numLinks = nodeIN.findNumLinks()

        Dim numTilesPerBuffer = buffersize

        'check if we are using sharedMem buffer
        If nodeIN.buffertype = 6 Then
            ' Shared-memory buffers get no per-link rows, so only pipeline controls are created; 6
            ' Mod 3 = 0 also gives one VC.
            numbuffers = 0
            numTilesPerBuffer = 0
        ElseIf nodeIN.buffertype < 3 Then
            ' Types 0 to 2 use a single buffer row; higher types get one row per link plus the
            ' local IN row drawn at link 0.
            numbuffers = 1
        ElseIf nodeIN.buffertype > 2 Then
            numbuffers = numLinks + 1
            numTilesPerBuffer = numTilesPerBuffer * numbuffers
        Else
            MsgBox("ERROR1 in RoutingInfoForm.vb load event: buffertype has not been properly set. Contact system admin.")
        End If

        ' Types 0 and 3 give one VC, 1 and 4 give two, and 2 and 5 give three.
        If (nodeIN.buffertype Mod 3 = 0) Then
            numVCs = 1
        ElseIf ((nodeIN.buffertype Mod 3) = 1) Then
            numVCs = 2
        ElseIf ((nodeIN.buffertype Mod 3) = 2) Then
            numVCs = 3
        Else
            MsgBox("ERROR2 in RoutingInfoForm.vb load event: buffertype has not been properly set. Contact system admin.")
        End If

        numTilesPerBuffer = numTilesPerBuffer * numVCs
        ' ReDim sets the upper bound, so the array holds numTilesPerBuffer + numPipelineStages + 1
        ' entries. With buffersize 4, three rows and two VCs that is 24 + stages + 1, more than
        ' the 12 + stages addFlitControls fills, since it makes one control per tile rather than
        ' per VC lane.
        ReDim Preserve bufferSlots(numTilesPerBuffer + nodeIN.numPipelineStages)


        nodesize = nodeIN.nodesize
        nodeID = nodeIN.NodeID
        Label1.Text = "Node" & nodeID


        Label1.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        InputLinksLabel.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Underline)
        OutLinksLabel.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Underline)


        ' Sizes must exist before the controls are placed, as addFlitControls reads
        ' inputbox_height, space, VCheight and VCspace.
        paintsize_init()
        addFlitControls()
    End Sub

    Private Sub paintsize_init()
        Dim y_start As Integer = 65

        'compute for buffer (flit representation) height
        inputbox_height = maxBufferHeight * bufferSizeCntrl  'buffersize

        'compute space length of each buffer in buffer group
        space = inputbox_height / 4

        'compute for buffer VC height
        VCheight = (inputbox_height * 0.57) / numVCs

        ' Height not used by lanes is split into numVCs + 1 equal gaps. With height 40 and one VC,
        ' VCheight is 22.8, rounded to 23, and VCspace is 8.5, which Integer conversion rounds to
        ' the even value 8; with two VCs they are 11 and (40 - 22) / 3 = 6.
        VCspace = (inputbox_height - VCheight * numVCs) / (numVCs + 1)

        'compute length of canvas area
        graphicsLength = y_start + ((inputbox_height + space) * numbuffers) + inputbox_height

        ' space keeps its first value while rows shrink. With three rows the first length is 65 +
        ' 50 * 3 + 40 = 255, and each pass cuts the row height by about 2 px until the total ends
        ' within 25 px below crossbar_switch.
        While (graphicsLength > (crossbar_switch.Bottom + 25))
            bufferSizeCntrl = bufferSizeCntrl - 0.05
            inputbox_height = maxBufferHeight * bufferSizeCntrl
            VCheight = (inputbox_height * 0.57) / numVCs
            VCspace = (inputbox_height - VCheight * numVCs) / (numVCs + 1)
            graphicsLength = y_start + ((inputbox_height + space) * numbuffers) + inputbox_height
        End While
    End Sub

    Public Sub Flit_userCntrClick_Event(sender As Object, e As EventArgs)
        Dim Flit_UserControl As flit_userCntrl
        Dim formMDI As MDIParent1

        ' Relies on the form being shown as a child of an MDIParent1 window.
        formMDI = MdiParent
        ' sender is the inner PictureBox1 of a flit control, so its Parent is the flit_userCntrl;
        ' the call is late bound.
        Flit_UserControl = sender.parent

        If Flit_UserControl.flit IsNot Nothing Then
            formMDI.FlitWindowOpen(Flit_UserControl.flit)
        Else
            MsgBox("Buffer slot selected is empty")
        End If
    End Sub

    ' Draws the inputs into the boxes. Only do as many inputs as buffer size and
    ' NOT max buffer size unless there are special
    ' displays i want to include for the not used buffers

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        Dim x_start As Integer = 50
        Dim y_start As Integer = 65
        Dim linkArrow As New Pen(Color.Black, 3)
        Dim boxPen As New Pen(Brushes.Black, 2)         'the stage, buffer and tile outlines
        Dim creditPen As New Pen(Brushes.Black, 1)
        Dim arrowXcoord(5) As Integer
        Dim buffershift As Integer

        ' Both caps start as arrowheads, so the arrow down to RouteComp_box points both ways.
        linkArrow.StartCap = Drawing2D.LineCap.ArrowAnchor
        linkArrow.EndCap = Drawing2D.LineCap.ArrowAnchor

        ' Draw between input boxes and computation section
        e.Graphics.DrawLine(linkArrow, x_start + 20, y_start, x_start + 20, RouteComp_box.Location.Y + RouteComp_box.Size.Height)

        ' Drawing crossbar switch

        Dim pipelinestageStr As String = ""
        Dim pipeLine_yT As Integer = crossbar_switch.Bottom + 10
        Dim counter As Integer
        Dim pipelinefont As Integer = 8
        Dim pipeline_xL As Integer

        For counter = 0 To nodeIN.numPipelineStages - 1
            pipeline_xL = crossbar_switch.Left + 10 + 20 * counter

            e.Graphics.DrawRectangle(boxPen, pipeline_xL, pipeLine_yT, 20, 20)

            If nodeIN.checkPipelineSlot(counter + 1) Then
                ' The 19 px fill leaves the 2 px outline visible; checkPipelineSlot and
                ' pipelinestage use 1-based stage numbers.
                e.Graphics.FillRectangle(nodeIN.pipelinestage(counter + 1).color, pipeline_xL, pipeLine_yT, 19, 19)
            End If

            ' Stages past the fourth keep the last label, ST; VCA uses a 6 pt font to fit the 20
            ' px box, and SA restores 8 pt.
            If counter = 0 Then
                pipelinestageStr = "RC"
            ElseIf counter = 1 Then
                pipelinestageStr = "VCA"
                pipelinefont = 6
            ElseIf counter = 2 Then
                pipelinestageStr = "SA"
                pipelinefont = 8
            ElseIf counter = 3 Then
                pipelinestageStr = "ST"
            End If

            Using stageFont As New Font(FontFamily.GenericSansSerif, pipelinefont)
                e.Graphics.DrawString(pipelinestageStr, stageFont, Brushes.Black, pipeline_xL, pipeLine_yT + 3)
            End Using
        Next

        ' From here on only the end keeps its arrowhead, so link arrows point one way.
        linkArrow.StartCap = Drawing2D.LineCap.NoAnchor

        Dim y_coord As Integer
        Dim numFlitsinBuf As Integer
        Dim linkname As String

        ' Draw flit buffers 
        For link = 0 To numbuffers - 1
            numFlitsinBuf = nodeIN.getNumFlits(link)
            x_start = 50

            ' The outer box is 80 px wide from x = 30, so its right edge at 110 is where the arrow
            ' to the crossbar starts.
            e.Graphics.DrawRectangle(boxPen, x_start - 20, y_start, 80, inputbox_height)
            If numVCs > 1 Then          ' Graph if VCs being used
                VC_Yposition = y_start + VCspace

                For vc_count = 0 To numVCs - 1
                    ' Every lane shows the same link's flit count in red, filled from the right:
                    ' buffersize 4 with 1 flit skips 3 tiles and fills only the rightmost.
                    buffershift = buffersize - numFlitsinBuf
                    x_start = 50

                    For tile = 0 To buffersize - 1
                        e.Graphics.DrawRectangle(boxPen, x_start, VC_Yposition, 10, VCheight)
                        If buffershift = 0 Then
                            e.Graphics.FillRectangle(Brushes.Red, x_start, VC_Yposition, 9, VCheight - 1)
                        Else
                            buffershift = buffershift - 1
                        End If
                        x_start += 10
                    Next

                    VC_Yposition = VC_Yposition + VCheight + VCspace
                Next
            Else
                ' With one VC the lane moves down by VCspace, and the shift stays in y_start for
                ' all later rows.
                y_start += VCspace
                buffershift = buffersize - numFlitsinBuf

                For tile = 0 To buffersize - 1
                    e.Graphics.DrawRectangle(boxPen, x_start, y_start, 10, VCheight)
                    If buffershift = 0 Then
                        ' The tile at position tile shows b(buffersize - tile - 1), so b(0) is
                        ' rightmost; with 4 slots and 2 flits, tiles 2 and 3 show b(1) and b(0),
                        ' so those entries must hold flits.
                        e.Graphics.FillRectangle(nodeIN.buffer(link).b(buffersize - tile - 1).color, x_start, y_start, 9, VCheight - 1)
                    Else
                        buffershift = buffershift - 1
                    End If
                    x_start += 10
                Next
            End If

            y_coord = y_start + (inputbox_height / 2) - 5
            e.Graphics.DrawLine(linkArrow, 10, y_coord, 30, y_coord)
            If (link > 0) Then
                ' Row 0 is the local IN row; row k is named by link_Statuses(k - 1).
                linkname = nodeIN.link_Statuses(link - 1).downstreamNode
            Else
                linkname = "IN"
            End If
            e.Graphics.DrawString(linkname, SystemFonts.MenuFont, Brushes.Black, 0, y_coord + 3)
            e.Graphics.DrawLine(linkArrow, 110, y_coord, crossbar_switch.Location.X, y_coord)

            y_start = y_start + inputbox_height + space
        Next

        'Draw output instructions
        y_start = 75

        ' numLinks + 1 output rows start 10 px below the input rows and step by inputbox_height +
        ' space without VCspace; row 0 is the local OUT.
        For link = 0 To numLinks
            'Draw output arrows coming from the crossbar switch
            y_coord = y_start + (inputbox_height / 2) - 5

            e.Graphics.DrawLine(linkArrow, crossbar_switch.Location.X + crossbar_switch.Width, y_coord, crossbar_switch.Location.X + crossbar_switch.Width + maxBufferHeight, y_coord)
            If (link > 0) Then
                linkname = nodeIN.link_Statuses(link - 1).downstreamNode
            Else
                linkname = "OUT"
            End If
            e.Graphics.DrawString(linkname, SystemFonts.MenuFont, Brushes.Black, crossbar_switch.Location.X + crossbar_switch.Width + maxBufferHeight, y_coord + 3)
            y_start = y_start + inputbox_height + space
        Next

        'draw credit amounts
        y_start = 65 + inputbox_height + space

        For link = 0 To numLinks - 1
            Dim y_pos As Integer
            Dim credit_register As Integer

            ' Credit rows start at output row 1, and 65 - 15 against 75 - 5 puts each 15 px box 20
            ' px above its output arrow, beside the arrow named by link_Statuses(link).
            y_pos = y_start + (inputbox_height / 2) - 15

            credit_register = nodeIN.credit_Registers(link).credit_count

            e.Graphics.DrawRectangle(creditPen, crossbar_switch.Location.X + crossbar_switch.Width + 20, y_pos, 10, 15)
            ' The Integer count is converted to a String implicitly.
            e.Graphics.DrawString(credit_register, SystemFonts.IconTitleFont, Brushes.Black, crossbar_switch.Location.X + crossbar_switch.Width + 20, y_pos)

            y_start = y_start + inputbox_height + space
        Next
        linkArrow.Dispose()
        boxPen.Dispose()
        creditPen.Dispose()
    End Sub

    Private Sub RoutingTableButton_Click(sender As Object, e As EventArgs) Handles RoutingTableButton.Click
        ' The table form is given this form's Router, so it shows the same node.
        Dim child As New RTableForm
        child.nodeIn = nodeIN
        child.Show()
    End Sub

End Class
