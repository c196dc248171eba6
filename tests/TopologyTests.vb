''' <summary>
''' The rules Topology.clocktick and its input methods apply to the whole network.
''' </summary>
Public Class TopologyTests

    <Fact>
    Sub ALinkBufferThatSendsReturnsTheCreditUpstream()
        Dim main = StartNetwork(1, 4)
        Dim topology = Topo(main).topology
        Dim register = topology.TopNodes(0).router.credit_Registers.Single(Function(r) r.linkID = 1)
        topology.input_NewFlit(NewFlit(0, 1, 1))
        topology.input_NewFlit(NewFlit(0, 1, 2))
        Dim lowest As Integer = register.credit_count
        Dim left As Integer = 0
        For cycle As Integer = 1 To 15
            main.ToolStripRun.PerformClick()
            lowest = Math.Min(lowest, register.credit_count)
            left += topology.numFlits_leftNetwork
        Next
        Assert.Equal(2, left)
        Assert.True(lowest < 4)
        Assert.Equal(4, register.credit_count)
        main.Close()
    End Sub
End Class
