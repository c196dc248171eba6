Public Class StatWindowTests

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
        Assert.Equal(512, New StatWindow().calcBandwidth())
    End Sub
End Class
