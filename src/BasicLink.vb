''' <summary>
''' Models a link between two nodes, A and B, that carries at most one flit in each direction at a
''' time. A router hands a flit in with SendFlit, which stamps it with the destination node and that
''' side's buffer number and starts a countdown of latency steps. Each call to moveforward_toA or
''' moveforward_toB then either ticks that countdown down or, once it is zero, hands back the stored
''' header and empties that direction. sendCredit only maps a sending node to the opposite end, and
''' getNumFlits and ToString report what the link holds.
''' </summary>
Public Class BasicLink
    Public LinkID As Integer
    Public latency As Integer
    Public bandwidth As Integer
    Public A As Integer = 99
    Public B As Integer = 99
    ''' <summary>
    ''' Buffer numbers are copied into each header when the flit is sent, so changing them later
    ''' does not affect a flit already in transit.
    ''' </summary>
    Public A_buffer As Integer
    Public B_buffer As Integer
    ''' <summary>
    ''' Remaining steps before the flit in this direction may leave, set to latency on send and
    ''' lowered by the moveforward functions.
    ''' </summary>
    Private timeLeft_AtoB As Integer
    Private timeLeft_BtoA As Integer
    Private flit_toA As flit_and_header
    Private flit_toB As flit_and_header
    Structure flit_and_header
        Dim flit1 As Flit
        Dim nextnode As Integer
        Dim buffer As Integer
    End Structure

    Public Sub New(ByVal id As Integer, ByVal NodeA As Integer, ByVal NodeB As Integer, ByVal latencyIN As Integer)
        LinkID = id
        A = NodeA
        B = NodeB
        latency = latencyIN
        InitializeComponent()
        Me.BackColor = Color.Transparent
    End Sub

    Public Sub SendFlit(ByVal sendingNode As Integer, ByVal flitIN As Flit)
        'called by router to route flit to next node
        ' A send into an occupied direction is only reported in a message box, and the new flit is
        ' not stored.
        If sendingNode = A Then     'moving forward to B
            If flit_toB.flit1 Is Nothing Then
                flit_toB.nextnode = B
                flit_toB.buffer = B_buffer  'sending node determines next VC
                flit_toB.flit1 = flitIN
                timeLeft_AtoB = latency

            Else
                MsgBox("ERROR: In basiclink.vb with id " & LinkID & ", node" & A & " attempted to send flit into an already occupied link.")
            End If
        ElseIf sendingNode = B Then     'moving forward to A
            If flit_toA.flit1 Is Nothing Then
                flit_toA.nextnode = A
                flit_toA.buffer = A_buffer
                flit_toA.flit1 = flitIN
                timeLeft_BtoA = latency

            Else
                MsgBox("ERROR: In basiclink.vb with id " & LinkID & ", node" & A & " attempted to send flit into an already occupied link.")
            End If
        Else
            MsgBox("BasicLink.SendFlit() was called with incorrect sendingNode information")
        End If
    End Sub

    Public Function sendCredit(ByVal sendingNode As Integer)
        'called by router to route credit to next node
        'note that router does not need to know next node information
        Dim dest_node As Integer

        If sendingNode = A Then
            dest_node = B
        ElseIf sendingNode = B Then
            dest_node = A
        Else
            MsgBox("BasicLink.SendCredit() was called with incorrect sendingNode information")
        End If
        ' If sendingNode matches neither end, the message is shown and dest_node keeps its default
        ' of 0.
        Return dest_node
    End Function
    Public Function moveforward_toA()
        Dim result As flit_and_header
        ' With latency 2, the first two calls lower the count to 1 and then to 0, and only the
        ' third returns the flit. While the count runs, result stays an empty header whose flit1
        ' is Nothing, as it also is when this direction holds no flit.
        If timeLeft_BtoA > 0 Then
            timeLeft_BtoA -= 1
        Else
            result = Me.flit_toA
            Me.flit_toA = New flit_and_header        'clear current status
        End If
        Return result
    End Function
    Public Function moveforward_toB()
        Dim result As flit_and_header
        If timeLeft_AtoB > 0 Then
            timeLeft_AtoB -= 1
        Else
            result = Me.flit_toB
            Me.flit_toB = New flit_and_header        'clear current status
        End If
        Return result
    End Function

    Public Function getNumFlits()
        Dim result As Integer = 0
        If Not flit_toA.flit1 Is Nothing Then result += 1
        If Not flit_toB.flit1 Is Nothing Then result += 1
        Return result
    End Function

    Public Overrides Function ToString() As String
        ' The local A shadows the field, so the node numbers are read through Me.
        Dim A As String = "Link " & LinkID & " connects nodes " & Me.A & " and " & Me.B & "."
        If flit_toA.flit1 IsNot Nothing Then A = A & vbNewLine & "It currently has flit " & flit_toA.flit1.packetID & " going to node" & Me.A & "."
        If flit_toB.flit1 IsNot Nothing Then A = A & vbNewLine & "It currently has flit " & flit_toB.flit1.packetID & " going to node" & Me.B & "."
        Return A
    End Function
End Class
