''' <summary>
''' Creates packets or flits for a source node and picks each destination by the chosen traffic
''' pattern.
''' </summary>
Public Class FlowControl

    Public Property NumNodes As Integer
    Public Property Topology As Integer
    Public Property clockcycle As Integer
    Public Property injectionRate As Integer
    Public Property injectionType As Integer
    Public trafficpattern As Integer
    Public hotspot_nodeSel As Integer
    Public hotspot_trafficPercent As Integer
    Public Property nodesize As Integer

    Dim packetID As Integer = 0
    Dim flitID As Integer = 0
    Public packetsize As Integer
    Dim packetsent As Boolean = False
    Public packet_movementString As String = ""
    Dim rnd As New Random
    Dim brushCycle As New brushSelect

    ''' <summary>
    ''' Returns a Flit, a Packet, or Nothing when nothing is injected this call or a setting is out
    ''' of range. packetsent records whether this call injected.
    ''' </summary>
    Public Function packet_create(ByVal SourceNode As Integer)
        Dim classObj As Object
        Dim destnode As Integer
        Dim colorIN As Drawing.SolidBrush

        ' rnd.Next is never negative, so randomNum runs 0 to 99 and injectionRate acts as a
        ' percentage: 0 never injects, 100 always does.
        Dim randomNum As Integer = rnd.Next Mod 100
        If (randomNum < injectionRate) Then

            ' The ID is taken before the destination is chosen, so an error return below still
            ' uses up a number.
            packetID = packetID + 1

            'CREATE RANDOM PACKET - SELECT DESTINATION NODE
            If (trafficpattern = 0) Then        '[RND] UNIFORM RANDOM TRAFFIC PATTERN
                destnode = uniform_random(SourceNode)
            ElseIf (trafficpattern = 1) Then    '[TND] TORNADO TRAFFIC PATTERN
                destnode = tornado(SourceNode)
            ElseIf (trafficpattern = 2) Then    '[BST] BIT COMPLIMENT TRAFFIC PATTER
                Dim bitcomplement_destnode = bit_complement(SourceNode)
                If bitcomplement_destnode Is Nothing Then Return Nothing    'no destination for this node count
                destnode = bitcomplement_destnode
            ElseIf (trafficpattern = 3) Then    '[HST] HOTSPOT TRAFFIC PATTERN
                destnode = hotspot(SourceNode, hotspot_nodeSel)
            Else
                MsgBox("ERROR: In FlowControl.vb, traffic pattern has not been set correctly. Contact system admin.")
                Return Nothing
            End If

            'GET BRUSH COLOR
            colorIN = brushCycle.nextBrush()
            ' Creation goes on after this message with a Nothing brush.
            If (colorIN Is Nothing) Then
                MsgBox("ERROR: [FlowControl] Generated a false colorIN for the new packet " & packetID)
            End If

            'INJECTION: FLIT OR CREATE PACKET
            If (injectionType = 0) Then                 'FLIT INJECTION
                classObj = New Flit(3, packetID, 0, SourceNode, destnode, colorIN, clockcycle)
                packetsent = True
                Return classObj

            ElseIf (injectionType = 1) Then             'PACKET INJECTION 
                classObj = New Packet(packetID, SourceNode, destnode, colorIN, clockcycle, packetsize)
                packetsent = True
                Return classObj

            Else
                MsgBox("ERROR: In FlowControl.vb, injectionType (packet vs. flit) has not been set. Contact system admin.")
                Return Nothing
            End If
        Else
            packetsent = False
            Return Nothing
        End If

    End Function
    Private Function uniform_random(ByVal source As Integer)

        'name of the function refers to the traffic pattern 
        'GENERATE A RANDOM DESTINATION NODE IDENTIFICATION NUMBER:
        Dim uniformrandom_destnode As Integer
        ' NumNodes must be at least 2: with 1 the loop below never ends, and with 0 Mod throws.
        uniformrandom_destnode = rnd.Next Mod NumNodes

        While (uniformrandom_destnode = source) 'SELECT A NEW DESTINATION AS A SOURCE -> SRCE TRANSMISSIONS NOT SUPPORTED
            uniformrandom_destnode = rnd.Next Mod NumNodes
        End While

        Return uniformrandom_destnode

    End Function

    Private Function tornado(ByVal source As Integer)

        'name of the function refers to the traffic patten 
        'GENERATE A RANDOM DESTINATION NODE IDENTIFICATION NUMBER:
        Dim tornado_destnode As Integer

        ' Example: 16 nodes, source 3 gives (3 + 8 - 1) Mod 16 = 10; 9 nodes, source 3 gives
        ' (3 + 5 - 1) Mod 9 = 7.
        tornado_destnode = ((source + Math.Ceiling(NumNodes / 2)) - 1) Mod NumNodes
        Return tornado_destnode

    End Function
    Private Function bit_complement(ByVal source As Integer)
        Dim multiplier As Integer
        Dim substringbin As String = ""

        ' Only 4- and 16-node networks are handled. The ID is padded to 2 or 4 bits so every bit
        ' gets flipped. Example: source 5 of 16 is 0101, giving 1010 = 10.
        If NumNodes = 4 Then
            substringbin = Convert.ToString((source), 2).PadLeft(2, "0"c)
        ElseIf NumNodes = 16 Then
            substringbin = Convert.ToString((source), 2).PadLeft(4, "0"c)
        Else
            MsgBox("ERROR: Within FlowControl.vb, the bit compliment traffic pattern can only work with topologies where the number of nodes is a power of 2.")
            Return Nothing
        End If

        'FOR EVERY 1 IN THE SOURCE ID, CHANGE IT TO A 0
        'FOR EVERY 0 IN THE SOURCE ID, CHANGE IT TO A 1
        Dim p As Integer = 0
        Dim bitcomplement_destnode As Integer
        Dim substr As String
        ' Walks from the rightmost character so that p matches each bit's weight.
        For i As Integer = (substringbin.Length - 1) To 0 Step -1
            substr = substringbin.Substring(i, 1)
            Integer.TryParse(substr, multiplier)

            If multiplier = 1 Then
                multiplier = 0
            Else
                multiplier = 1
            End If

            bitcomplement_destnode += multiplier * (2 ^ p)      'THIS IS THE ID OF THE DESTINATION NODE

            p += 1
        Next

        Return bitcomplement_destnode
    End Function
    Private Function hotspot(ByVal source As Integer, ByVal hotspot_node As Integer)
        Dim this_packetGENPERCENT As Integer = (rnd.Next Mod 100)

        Dim hotspot_destnode As Integer

        ' About hotspot_trafficPercent out of every 100 packets go to hotspot_node.
        ' The hot spot node itself sends to the other nodes, as a node never sends to itself.
        If this_packetGENPERCENT < hotspot_trafficPercent And source <> hotspot_node Then          'FOR EXAMPLE-- MANY PACKETS MONITORED TO GO TO CPU NODE

            hotspot_destnode = hotspot_node
        Else
            hotspot_destnode = (rnd.Next Mod NumNodes)

            ' Needs some node that is neither source nor hotspot_node, or this never ends.
            While hotspot_destnode = source Or hotspot_destnode = hotspot_node
                hotspot_destnode = (rnd.Next Mod NumNodes)
            End While
        End If

        Return hotspot_destnode

    End Function

    Public Sub flowcontrol_outputString()
        packet_movementString += "--------------------------------------" & vbNewLine

        ' Prepending keeps the newest output at the top of the box.
        RichTextBox1.Text = packet_movementString + RichTextBox1.Text
    End Sub

End Class
