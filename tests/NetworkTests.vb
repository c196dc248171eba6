''' <summary>
''' Each topology built as Run Next Cycle builds it, carrying flits to their destinations.
''' </summary>
Public Class NetworkTests

    ''' <summary>
    ''' A flit from node 0 to node 15: the mesh goes along row 0, then down column 3 (X-Y); the
    ''' torus and the flattened butterfly take one link to node 3 and one to node 15.
    ''' </summary>
    <Theory>
    <InlineData(1, New Integer() {1, 2, 3, 7, 11, 15})>
    <InlineData(2, New Integer() {3, 15})>
    <InlineData(3, New Integer() {3, 15})>
    Sub AFlitLeavesAtItsDestinationAfterTheExpectedHops(topologySel As Integer, path As Integer())
        Dim main = StartNetwork(topologySel, 16)
        Dim flit = NewFlit(0, 15)
        Topo(main).topology.input_NewFlit(flit)
        Assert.Equal(path, RunUntilDelivered(main, flit))
        Assert.Equal(path.Length, flit.hops)
        main.Close()
    End Sub

    <Fact>
    Sub FourNodeFlattenedButterflyJoinsEveryLinkToALinkBuffer()
        Dim main = StartNetwork(3, 4)
        Dim links = Topo(main).topology.TopLinks.Where(Function(l) l IsNot Nothing).ToArray()
        Assert.Equal(4, links.Length)
        Assert.All(links, Sub(l) Assert.True(l.A_buffer > 0 AndAlso l.B_buffer > 0))
        main.Close()
    End Sub

    <Fact>
    Sub BusDeliversAFlit()
        Dim main = StartNetwork(0, 16)
        Dim bus = Topo(main).bus1
        bus.input_NewPacket(NewFlit(0, 5))
        Dim delivered As Integer = 0
        For cycle As Integer = 1 To 30
            main.ToolStripRun.PerformClick()
            delivered += bus.numPackets_leftNetwork
        Next
        Assert.Equal(1, delivered)
        main.Close()
    End Sub

    <Fact>
    Sub BusSendsTheFlitsOfOneNodeInOrder()
        Dim main = StartNetwork(0, 16)
        Dim bus = Topo(main).bus1
        Dim node = bus.busNode(5)
        For id As Integer = 1 To 3
            bus.input_NewPacket(NewFlit(5, 9, id))
        Next
        ' The flit waiting for the bus is always the oldest one in the node's buffer, which is
        ' the one the bus takes out of the buffer when it is granted.
        Dim delivered As Integer = 0
        For cycle As Integer = 1 To 12
            main.ToolStripRun.PerformClick()
            delivered += bus.numPackets_leftNetwork
            If node.pipelinestage(1) IsNot Nothing Then Assert.Same(node.buffer(0).b(0), node.pipelinestage(1))
        Next
        Assert.Equal(3, delivered)
        main.Close()
    End Sub
    <Fact>
    Sub NetworkInformationListsTheMeshAnd24Links()
        Dim main = StartNetwork(1, 16, firstCycle:=False)
        main.NetworkInformationToolStripMenuItem.PerformClick()
        Dim links = Topo(main).topology.TopLinks.Where(Function(l) l IsNot Nothing).ToArray()
        Assert.Equal(24, links.Length)
        ' Every link joins two neighbours: one apart in a row or four apart in a column.
        Assert.All(links, Sub(l) Assert.Contains(Math.Abs(l.A - l.B), {1, 4}))

        Dim text = CType(Child(main, "Network Information"), NetworkInformation).RichTextBox1.Text
        Assert.StartsWith("The connections within the Mesh topology are as follows:", text)
        Assert.Contains("Node0 has no flits." & vbCrLf & "The link connections are: Top = 0; Right = 1; Bottom = 13; Left = 0", text)
        Assert.Contains("Node5 has no flits." & vbCrLf & "The link connections are: Top = 16; Right = 5; Bottom = 17; Left = 4", text)
        main.Close()
    End Sub

    <Fact>
    Sub NetworkInformationListsTheTorusWrapLinksAndTheFlitsInEachBuffer()
        Dim main = StartNetwork(2, 16)
        Topo(main).topology.input_NewFlit(NewFlit(0, 15, 7))
        main.NetworkInformationToolStripMenuItem.PerformClick()
        Dim text = CType(Child(main, "Network Information"), NetworkInformation).RichTextBox1.Text
        Assert.StartsWith("The connections within the Torus topology are as follows:", text)
        Assert.Contains("Node0 contains flits" & vbCrLf & "Buffer 0: 7" & vbCrLf & "The link connections are: Top = 20; Right = 1; Bottom = 17; Left = 4", text)
        Assert.Contains("Node5 has no flits." & vbCrLf & "The link connections are: Top = 21; Right = 6; Bottom = 22; Left = 5", text)
        main.Close()
    End Sub
End Class
