''' <summary>
''' Checks the Statistics window: which labels a 4 x 4 mesh run shows for the ticked settings, and
''' the latency, throughput and bandwidth sums of a StatWindow called directly.
''' </summary>
Public Class StatWindowTests

    <Fact>
    Sub OnlyTheTickedStatisticsShowAsTheCyclesRun()
        My.Settings.CyclesBox = True
        My.Settings.HopsBox = False
        My.Settings.bwbox = True
        My.Settings.Throughputbox = True
        My.Settings.areabox = False
        My.Settings.powerbox = False
        My.Settings.droppedFlitbox = False
        Dim main = StartNetwork(1, 16)
        Topo(main).topology.input_NewFlit(NewFlit(0, 1))
        For cycle As Integer = 1 To 15
            main.ToolStripRun.PerformClick()
        Next
        Dim labels = Child(main, "Statistics").Controls.OfType(Of Label)().OrderBy(Function(l) l.Top).Select(Function(l) l.Text)
        ' Each unticked statistic keeps an empty label in its place in the top-to-bottom order.
        Assert.Equal({"Average Network Latency in Clock Cycles: 10", "", "Network Bandwidth: 512 bits per cycle",
                      "Network Throughput: 2 bits per cycle", "", "", ""}, labels)
        ' The boxes turned off above are turned back on, since the settings outlive the test.
        My.Settings.HopsBox = True
        My.Settings.droppedFlitbox = True
        main.Close()
    End Sub

    <Fact>
    Sub LatencyAveragesOverAllArrivalsSoFar()
        Dim stats As New StatWindow()
        stats.newLatency_cycles(10, 2)
        stats.newLatency_cycles(0, 0)
        stats.newLatency_cycles(7, 1)
        stats.newLatency_hops(6, 2)
        stats.newLatency_hops(6, 1)
        Assert.Equal(5, stats.cycles)
        Assert.Equal(4, stats.AverageLatency)
    End Sub

    <Fact>
    Sub ThroughputIsFlitsSoFarOverCyclesTimesFlitSize()
        My.Settings.flitsize = 8
        Dim stats As New StatWindow()
        stats.throughputCalc(10, 3)
        ' The first argument adds to a running flit count and the second is the cycle count: 10 ×
        ' 8 / 3 is about 26.7, giving 27, then (10 + 2) × 8 / 4 = 24.
        Assert.Equal(27, stats.throughput)
        stats.throughputCalc(2, 4)
        Assert.Equal(24, stats.throughput)
    End Sub

    <Fact>
    Sub BandwidthIsOneFlitForABusAndAFlitPerNodeOtherwise()
        My.Settings.flitsize = 32
        My.Settings.NumNodes = 16
        My.Settings.TopologySel = 0
        Assert.Equal(32, New StatWindow().calcBandwidth())
        My.Settings.TopologySel = 2
        ' A bus carries one 32-bit flit per cycle; a 16-node torus carries one per node, 16 × 32 =
        ' 512.
        Assert.Equal(512, New StatWindow().calcBandwidth())
    End Sub
End Class
