''' <summary>
''' The rules Topology.clocktick and its input methods apply to the whole network.
''' </summary>
Public Class TopologyTests

    ''' <summary>
    ''' Buffer design 3 has a buffer per link; design 0, one buffer shared by all links, returns
    ''' the credit over the link the flit came in on.
    ''' </summary>
    <Theory>
    <InlineData(3)>
    <InlineData(0)>
    Sub ALinkBufferThatSendsReturnsTheCreditUpstream(bufferDesign As Integer)
        Dim main = StartNetwork(1, 4, firstCycle:=False)
        My.Settings.bufferDesign = bufferDesign
        main.ToolStripRun.PerformClick()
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

    <Fact>
    Sub DeadlockOnlyWhenNoRouterHasAResourceLeft()
        Dim main = StartNetwork(1, 4)
        Dim topology = Topo(main).topology
        For Each node In topology.TopNodes
            node.router.resourceAvailable = False
        Next
        Assert.True(topology.checkForDeadlock())
        topology.TopNodes(3).router.resourceAvailable = True
        Assert.False(topology.checkForDeadlock())
        main.Close()
    End Sub

    <Fact>
    Sub AFlitHeldAtItsNodeEntersTheRouterOnceTheInputBufferFrees()
        Dim main = StartNetwork(1, 4, firstCycle:=False)
        My.Settings.inputBuffer_options = 2
        main.ToolStripRun.PerformClick()
        Dim topology = Topo(main).topology
        For id As Integer = 1 To 6
            topology.input_NewFlit(NewFlit(0, 3, id))
        Next
        Dim left As Integer = 0
        For cycle As Integer = 1 To 40
            main.ToolStripRun.PerformClick()
            left += topology.numFlits_leftNetwork
        Next
        Assert.Equal(6, left)
        main.Close()
    End Sub

    ''' <summary>
    ''' Option 0 drops a flit at a full input buffer, 1 does not generate it, 2 holds it at the
    ''' node; only the flits that are placed are logged as sent in.
    ''' </summary>
    <Theory>
    <InlineData(0, 1, True)>
    <InlineData(1, 0, False)>
    <InlineData(2, 0, True)>
    Sub AFlitForAFullInputBufferFollowsTheInputBufferOption(inputBufferOption As Integer, dropped As Integer, logged As Boolean)
        Dim main = StartNetwork(1, 4)
        My.Settings.inputBuffer_options = inputBufferOption
        Dim topology = Topo(main).topology
        Dim input = topology.TopNodes(0).router.buffer(0)
        For id As Integer = 1 To 4
            input.inputFlit(NewFlit(0, 3, id))
        Next
        topology.input_NewFlit(NewFlit(0, 3, 9))
        Assert.Equal(dropped, input.flitsdropped)
        Assert.Equal(logged, topology.flowControl_string.Contains("Flit9 was sent into node0"))
        Assert.Equal("1, 2, 3, 4", input.ToString())
        main.Close()
    End Sub
End Class
