''' <summary>
''' Form that shows up to seven network statistics. Set the values and the box flags before the form
''' loads, because Load builds the labels from them.
''' </summary>
Public Class StatWindow

    Public Property cycles As Integer
    Public Property AverageLatency As Integer
    Public Property bandwidth As Integer
    Public Property throughput As Integer
    Public Property area As Integer
    Public Property power As Integer
    Public Property droppedflits As Integer

    Public Property cyclebox As Boolean
    Public Property latencybox As Boolean
    Public Property bwbox As Boolean
    Public Property throughputbox As Boolean
    Public Property areabox As Boolean
    Public Property powerbox As Boolean
    Public Property droppedbox As Boolean = True

    'Will be used to calculated new global average, since each node will send their current count and average
    Dim cycles_NumInputs As Integer = 0
    Dim cycles_total As Integer = 0
    Dim hops_NumInputs As Integer = 0
    Dim hops_total As Integer = 0
    'For throughput since this will be calculated for the entire network, not each node
    Dim numFlits_out As Integer = 0 'total number flits left the network

    'Stat Variables

    Dim statLabel(0 To 7) As Label
    Private Sub StatWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        bandwidth = calcBandwidth()
        ' Rows sit 22 pixels apart starting at 22, so the seven labels run from 22 down to 154.
        For i As Integer = 0 To 6 Step 1
            'creates new label on form for each stat
            statLabel(i) = New Label
            With statLabel(i)
                'inserts into window
                .Parent = Me
                .Left = 20
                .Top = 22 * (i + 1)
                .Width = 250

                'inputs the proper parent control before inputing text
                If cyclebox And i = 0 Then
                    .Text = "Average Network Latency in Clock Cycles: " & cycles
                ElseIf latencybox And i = 1 Then
                    .Text = "Average Network Latency in Hops: " & AverageLatency
                ElseIf bwbox And i = 2 Then
                    .Text = "Network Bandwidth: " & bandwidth & " bits per cycle"
                ElseIf throughputbox And i = 3 Then
                    .Text = "Network Throughput: " & throughput & " bits per cycle"
                ElseIf areabox And i = 4 Then
                    .Text = "Area of Network: " & area
                ElseIf powerbox And i = 5 Then
                    .Text = "Power Consumption: " & power
                ElseIf droppedbox And i = 6 Then
                    .Text = "Number of Flits Dropped: " & droppedflits
                End If

                .Name = "StatBox" & (i + 1)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Only valid after Load has created the labels. Like Load, it writes only the labels whose
    ''' flag is set.
    ''' </summary>
    Public Sub updateStats()
        bandwidth = calcBandwidth()

        If cyclebox Then statLabel(0).Text = "Average Network Latency in Clock Cycles: " & cycles
        If latencybox Then statLabel(1).Text = "Average Network Latency in Hops: " & AverageLatency
        If bwbox Then statLabel(2).Text = "Network Bandwidth: " & bandwidth & " bits per cycle"
        If throughputbox Then statLabel(3).Text = "Network Throughput: " & throughput & " bits per cycle"
        If areabox Then statLabel(4).Text = "Area of Network: " & area
        If powerbox Then statLabel(5).Text = "Power Consumption: " & power
        If droppedbox Then statLabel(6).Text = "Number of Flits Dropped: " & droppedflits
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' latencyIN is added as a total, not as an average. Calls (10, 2) then (7, 1) give 17 \ 3 = 5.
    ''' While the count is zero, cycles keeps its prior value.
    ''' </summary>
    Public Sub newLatency_cycles(ByVal latencyIN As Integer, ByVal numPackets_withLatency As Integer)

        cycles_NumInputs += numPackets_withLatency
        cycles_total += latencyIN

        'makes sure there is a least 1 inputs, no division by 0 error.
        If cycles_NumInputs > 0 Then
            cycles = cycles_total \ cycles_NumInputs
        End If

    End Sub

    Public Sub newLatency_hops(ByVal latencyIN As Integer, ByVal numPackets_withLatency As Integer)

        hops_NumInputs += numPackets_withLatency
        hops_total += latencyIN


        'makes sure there is a least 1 inputs, no division by 0 error.
        If hops_NumInputs > 0 Then
            AverageLatency = hops_total \ hops_NumInputs
        End If
    End Sub

    ''' <summary>
    ''' Example: 16 nodes with 32-bit flits give 512 bits per cycle, while a bus gives 32.
    ''' </summary>
    Public Function calcBandwidth()
        Dim NumNodes As Integer = My.Settings.NumNodes 'number of nodes
        Dim flitsize As Integer = My.Settings.flitsize 'the size of a flit, in bits
        Dim bw As Integer = NumNodes * flitsize 'BW = #nodes * size of flit
        If My.Settings.TopologySel = 0 Then     'if it is a bus
            bw = flitsize                       'max bandwidth is the size of a flit
        End If
        Return bw
    End Function

    ''' <summary>
    ''' numFlits_out is cumulative, so cycleCount must be the total cycles so far. 10 flits over 3
    ''' cycles with 8-bit flits is 26.67, stored as 27. A cycleCount of 0 makes the conversion to
    ''' Integer throw.
    ''' </summary>
    Public Sub throughputCalc(ByVal numFlits As Integer, ByVal cycleCount As Integer)

        Dim flitsize As Integer = My.Settings.flitsize

        numFlits_out += numFlits    'total number of flits out
        throughput = numFlits_out / cycleCount * (flitsize)
    End Sub

End Class
