''' <summary>
''' A router's pipeline, its credit check and its choice of buffer, in a 2 x 2 mesh.
''' </summary>
Public Class RouterTests

    <Fact>
    Sub FlitsMoveOneStageACycleAndLeaveALinkLatencyApart()
        ' A 2 x 2 mesh from StartNetwork: four pipeline stages, link latency 1, credit-based flow
        ' control off.
        Dim main = StartNetwork(1, 4)
        Dim topology = Topo(main).topology
        Dim router = topology.TopNodes(0).router
        Dim flits = {NewFlit(0, 1, 1), NewFlit(0, 1, 2)}
        topology.input_NewFlit(flits(0))
        topology.input_NewFlit(flits(1))
        Dim stages = {New List(Of Integer), New List(Of Integer)}
        Dim leftAt As New List(Of Integer)
        For cycle As Integer = 0 To 6
            ' Cycle 0 records the stages straight after injection without advancing; an element 0
            ' that is not Nothing marks a flit leaving the router that cycle.
            If cycle > 0 AndAlso topology.advance_pipelinestage()(0) IsNot Nothing Then leftAt.Add(cycle)
            ' IndexOf gives -1 once a flit is in no stage.
            stages(0).Add(Array.IndexOf(router.pipelinestage, flits(0)))
            stages(1).Add(Array.IndexOf(router.pipelinestage, flits(1)))
        Next
        ' Stages 1 to 4, then out; with link latency 1 the second flit waits a cycle in stage 4.
        Assert.Equal({1, 2, 3, 4, -1, -1, -1}, stages(0))
        Assert.Equal({-1, 1, 2, 3, 4, 4, -1}, stages(1))
        ' Injected one cycle apart, the flits leave two cycles apart.
        Assert.Equal({4, 6}, leftAt)
        main.Close()
    End Sub

    <Fact>
    Sub WithCreditBasedFlowControlAFlitWaitsForACredit()
        Dim main = StartNetwork(1, 4)
        Dim router = Topo(main).topology.TopNodes(0).router
        ' The flit is routed onto this register's link, so LinkTraversal checks this register's
        ' credit count.
        Dim register = router.credit_Registers(0)
        Dim flit = NewFlit(0, 1)
        flit.Router_outlink = register.linkID
        router.creditbasedON = True
        ' The flit is put straight into the last stage, skipping the earlier ones.
        router.pipelinestage(4) = flit

        register.credit_count = 0
        Assert.Null(router.LinkTraversal())
        Assert.Same(flit, router.pipelinestage(4))

        register.credit_count = 1
        Assert.Same(flit, router.LinkTraversal())
        ' Sending the flit uses up the one credit.
        Assert.Equal(0, register.credit_count)
        main.Close()
    End Sub

    <Fact>
    Sub RoundRobinTakesTheBuffersInTurn()
        Dim main = StartNetwork(1, 4)
        Dim router = Topo(main).topology.TopNodes(0).router
        router.buffer(0).inputFlit(NewFlit(0, 1, 1))
        router.buffer(0).inputFlit(NewFlit(0, 1, 2))
        ' Buffer 1 stays empty, so the turns go buffer 0, buffer 2, buffer 0, giving IDs 1, 3, 2
        ' rather than 1, 2, 3.
        router.buffer(2).inputFlit(NewFlit(0, 1, 3))
        Dim order As New List(Of Integer)
        For i As Integer = 1 To 3
            router.sendFlit()
            order.Add(router.pipelinestage(1).packetID)
        Next
        Assert.Equal({1, 3, 2}, order)
        main.Close()
    End Sub
End Class

''' <summary>
''' The Router Information window of a router.
''' </summary>
Public Class RouterInformationTests

    <Fact>
    Sub EveryDrawnFlitHasItsClickTargetOverIt()
        Dim main = StartNetwork(1, 16)
        Dim router = Topo(main).topology.TopNodes(0).router
        Dim colours = {Color.Red, Color.Green, Color.Blue}
        ' Each buffer gets one flit in its own colour, so a tile in the drawing can be matched to
        ' its click target by colour.
        For i As Integer = 0 To router.numBuffers - 1
            router.buffer(i).inputFlit(New Flit(3, i + 1, 0, 0, 5, New SolidBrush(colours(i)), 0))
        Next
        main.RoutingWindowOpen(router)
        Dim window = CType(Child(main, "Router Information"), RoutingInfoForm)
        Using drawing = Painted(window.PictureBox1)
            ' bufferSlots can hold Nothing and slots without a flit; only targets carrying a flit
            ' are counted.
            Dim targets = window.bufferSlots.Where(Function(t) t IsNot Nothing AndAlso t.flit IsNot Nothing).ToArray()
            Assert.Equal(3, targets.Length)
            ' The middle of the drawn tile, found by following its colour up and down from the
            ' target's centre, lies within the target.
            For Each target In targets
                Dim colour = target.flit.color.Color.ToArgb()
                Dim x = target.Left + target.Width \ 2
                Dim top = target.Top + target.Height \ 2
                Dim bottom = top
                Assert.Equal(colour, drawing.GetPixel(x, top).ToArgb())
                While drawing.GetPixel(x, top - 1).ToArgb() = colour : top -= 1 : End While
                While drawing.GetPixel(x, bottom + 1).ToArgb() = colour : bottom += 1 : End While
                ' Bottom is exclusive, hence the - 1.
                Assert.InRange((top + bottom) \ 2, target.Top, target.Bottom - 1)
            Next
        End Using
        main.Close()
    End Sub
End Class
