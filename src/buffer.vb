''' <summary>
''' Holds one node's flits in an array used as a FIFO queue. inputFlit appends at nextpointer and
''' outputFlit removes the head and shifts the rest down. nextFlit_toPipeline walks a second cursor,
''' nextToPipeline, over the stored slots. When the queue is full, a flit is either stored after
''' growing the array by one slot (dynamicBuffering) or dropped and counted. Taking a flit out can
''' raise the Credit flag and, for buffer 0, set linkID to the link the flit came in on.
''' </summary>
Public Class buffer

    ''' <summary>
    ''' Resized in the constructor to upper bound My.Settings.buffersize. Capacity checks use size
    ''' instead; outputFlit's shift reads b(size), so the array must reach index size.
    ''' </summary>
    Public b(0) As Flit
    Public bufferID As Integer
    ''' <summary>
    ''' Number of stored flits and the index of the next free slot; slots 0 to nextpointer - 1 hold
    ''' flits oldest first.
    ''' </summary>
    Private nextpointer As Integer = 0
    ''' <summary>
    ''' Index of the next slot nextFlit_toPipeline reads; outputFlit decrements it on each shift so
    ''' it keeps pointing at the same flit.
    ''' </summary>
    Public nextToPipeline As Integer = 0
    Private size As Integer
    Private nodeNum As Integer
    Public linkID As Integer
    ''' <summary>
    ''' Set by outputFlit when a flit leaves; nothing in this class clears it.
    ''' </summary>
    Public Credit As Boolean = False
    Public dynamicBuffering As Boolean = False
    Public flitsdropped As Integer = 0
    Private bufferDebug As debug
    Private name As String
    Public flowControl_string As String

    Public Sub New(ByVal buffersize As Integer, ByVal nodeID As Integer, ByVal bufferIDin As Integer, ByVal debug As debug, ByVal buffer_name As String)

        bufferDebug = debug

        ReDim b(My.Settings.buffersize)

        size = buffersize
        nodeNum = nodeID
        bufferID = bufferIDin
        name = buffer_name

    End Sub

    Public Sub inputFlit(ByVal flitIN As Flit)
        Dim flit As Flit = flitIN

        ' Example: with size 2 and two flits stored, a third flit under dynamicBuffering makes
        ' size 3, ReDim Preserve gives slots 0 to 3, and the flit lands in slot 2 with nextpointer
        ' 3.
        If nextpointer < size Then
            b(nextpointer) = flit
            nextpointer = nextpointer + 1
        Else
            If dynamicBuffering Then
                size = size + 1
                ReDim Preserve b(size)
                debugmsg(4)
                b(nextpointer) = flit
                nextpointer = nextpointer + 1
            Else
                ' Without dynamic buffering the flit is lost; the drop is counted and a line is
                ' appended to flowControl_string.
                flitsdropped = flitsdropped + 1
                flowControl_string = flowControl_string & "Packet" & flitIN.packetID & " was dropped at node " & nodeNum & "." & vbNewLine
                debugmsg(3)
                If bufferDebug.flow_control_dropped_flits Then
                    If My.Settings.inputBuffer_options = 0 And bufferID = 0 And My.Settings.creditbasedONbox Then
                        MsgBox("INFO: " & name & " is full. Flit " & flit.packetID & " has been dropped even though credit-based flowcontrol is ON since packet generation options allow it.")
                    ElseIf My.Settings.inputBuffer_options > 0 And bufferID = 0 And My.Settings.creditbasedONbox Then
                        MsgBox("ERROR: " & name & " is full. Flit " & flit.packetID & " has been dropped even though credit-based flowcontrol is ON and packet input options guarantee no dropped packets.")
                    Else 'flow control is off
                        MsgBox("INFO: " & name & " is full. Flit " & flit.packetID & " has been dropped since there is no credit-based flowcontrol.")
                    End If
                End If
            End If
        End If
    End Sub

    Public Function outputFlit()

        If nextpointer > 0 Then
            Dim flitout As Flit = b(0)
            ' size, not the setting: a dynamically grown buffer shifts all of its slots.
            For i = 0 To size - 1
                b(i) = b(i + 1)
            Next
            ' Both cursors move back by one because every slot shifted down.
            nextpointer = nextpointer - 1
            nextToPipeline = nextToPipeline - 1
            If bufferID > 0 Then Credit = True 'if flit is read from buffer, and not input buffer, set credit to true
            ' The one shared buffer returns its credit over the link the flit came in on; a flit
            ' injected at this node came over none.
            If bufferID = 0 And My.Settings.bufferDesign = 0 And flitout.Router_inlink > 0 Then Credit = True : linkID = flitout.Router_inlink 'if not in advanced buffer config, and buffer0 is sent from, the credit is set to true
            Return flitout
        Else
            MsgBox("ERROR: Tried to take flit from buffer, but buffer" & bufferID & " is empty in node" & nodeNum & ".")
            ' An empty buffer shows an error box and returns 0 rather than a Flit.
            Return 0
        End If

    End Function

    Public Function nextFlit_toPipeline()
        ' Stops only once the cursor passes size; it does not compare against nextpointer.
        If nextToPipeline > size Then Return Nothing
        debugmsg(0)
        Dim nextFlit As Flit = b(nextToPipeline)
        nextToPipeline = nextToPipeline + 1
        Return nextFlit
    End Function

    Public Function isEmpty()
        If nextpointer = 0 Then
            debugmsg(2)
            Return True
        Else : Return False
        End If
    End Function

    Public Function isFull()
        ' Compares for equality with size, so after a dynamic grow the buffer counts as full again
        ' only once the new slot is filled.
        If nextpointer = size Then
            debugmsg(1)
            Return True
        Else : Return False
        End If
    End Function

    Public Overrides Function ToString() As String
        Dim str As String = ""
        ' Lists the packet IDs of stored flits oldest first, for example "3, 5, 7"; an empty
        ' buffer gives an empty string.
        For i = 0 To nextpointer - 1
            If i = nextpointer - 1 Then
                str = str & b(i).packetID
            Else
                str = str & b(i).packetID & ", "
            End If
        Next
        Return str
    End Function

    Private Sub debugmsg(ByVal msgIndex As Integer)
        Dim debugMessages(4) As String
        debugMessages(0) = "Node" & nodeNum & ", buffer " & bufferID & " selected bufferslot " & nextToPipeline & " to send into the first pipeline stage. (source: buffer.vb)"
        debugMessages(1) = "Node" & nodeNum & ", buffer " & bufferID & " is Full!"
        debugMessages(2) = "Node" & nodeNum & ", buffer " & bufferID & " is empty!"
        debugMessages(3) = "Node" & nodeNum & ", buffer " & bufferID & " dropped at flit! flitdropped = " & flitsdropped
        debugMessages(4) = "Node" & nodeNum & ", buffer " & bufferID & " resized to " & size & " bufferslots to hold incoming flit."

        ' flow_control_buffer shows every message; otherwise the full, empty, and drop or resize
        ' messages (indexes 3 and 4) each need their own switch.
        If bufferDebug.flow_control_buffer Then
            MsgBox(debugMessages(msgIndex))
        ElseIf bufferDebug.buffer_status_full And msgIndex = 1 Then
            MsgBox(debugMessages(msgIndex))
        ElseIf bufferDebug.buffer_status_empty And msgIndex = 2 Then
            MsgBox(debugMessages(msgIndex))
        ElseIf bufferDebug.flow_control_dropped_flits And msgIndex > 2 Then
            MsgBox(debugMessages(msgIndex))
        End If
    End Sub

End Class
