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

    ''' <summary>
    ''' Node 4 to node 9 takes link 91, in the last column of a 5 x 5 network's 100 links.
    ''' </summary>
    <Fact>
    Sub TwentyFiveNodeFlattenedButterflyCarriesFlitsOverItsLastLinks()
        Dim main = StartNetwork(3, 25)
        Dim flit = NewFlit(4, 9)
        Topo(main).topology.input_NewFlit(flit)
        Assert.Equal({9}, RunUntilDelivered(main, flit))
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

    ''' <summary>
    ''' Each link's control lies over the line DrawingArea_Paint draws for it, before and after
    ''' zooming: a straight link fills the gap between its two nodes; a torus wrap-around link
    ''' runs over the arc above its row or left of its column, from one end node's centre to the
    ''' other's.
    ''' </summary>
    <Theory>
    <InlineData(2)>
    <InlineData(3)>
    Sub EachLinkControlLiesOverItsLinkAtEveryZoom(topologySel As Integer)
        Dim main = StartNetwork(topologySel, 16)
        Dim form = Topo(main)
        For Each zoom In {Nothing, form.ZoomIn, form.ZoomOut, form.ZoomOut}
            If zoom IsNot Nothing Then zoom.PerformClick()
            Dim half As Integer = My.Settings.NodeSize \ 2
            For Each link In form.topology.TopLinks.Where(Function(l) l IsNot Nothing)
                Dim a = form.topology.TopNodes(link.A).router.Bounds
                Dim b = form.topology.TopNodes(link.B).router.Bounds
                Dim c = link.Bounds
                If a.Top = b.Top And link.A < link.B Then       'a row link, A on the left
                    Assert.Equal({a.Right, b.Left}, {c.Left, c.Right})
                    Assert.InRange(c.Top, a.Top, a.Bottom)
                ElseIf a.Top = b.Top Then                        'a row's wrap-around link, B first in the row
                    Assert.Equal({b.Left + half, a.Left + half}, {c.Left, c.Right})
                    Assert.True(c.Bottom < a.Top)
                ElseIf link.A > link.B Then                      'a column link, A below
                    Assert.Equal({b.Bottom, a.Top}, {c.Top, c.Bottom})
                    Assert.InRange(c.Left, a.Left, a.Right)
                Else                                             'a column's wrap-around link, A first in the column
                    Assert.Equal({a.Top + half, b.Top + half}, {c.Top, c.Bottom})
                    Assert.True(c.Right < a.Left)
                End If
            Next
        Next
        form.ZoomIn.PerformClick()
        main.Close()
    End Sub

    ''' <summary>
    ''' Link 20 wraps around column 0, from node 0 to node 12; its arc bows left of that column.
    ''' </summary>
    <Fact>
    Sub ATorusWrapLinkCarryingAFlitIsDrawnRedBesideItsOwnColumn()
        Dim main = StartNetwork(2, 16)
        Dim form = Topo(main)
        Dim wrap = form.topology.TopLinks(20)
        form.topology.input_NewFlit(NewFlit(0, 12))
        For cycle As Integer = 1 To 10
            If wrap.getNumFlits() = 0 Then main.ToolStripRun.PerformClick()
        Next
        Assert.Equal(1, wrap.getNumFlits())
        Using picture = Painted(form.DrawingArea)
            Assert.Equal(Color.Red.ToArgb(), picture.GetPixel(wrap.Left, (wrap.Top + wrap.Bottom) \ 2).ToArgb())
        End Using
        main.Close()
    End Sub

    <Fact>
    Sub EveryFlitInANodeIsDrawnWhereNoOtherCoversIt()
        Dim main = StartNetwork(1, 16)
        Dim form = Topo(main)
        Dim colours = {Color.Red, Color.Lime, Color.Blue, Color.Magenta}
        For i As Integer = 0 To 3
            form.topology.TopNodes(0).router.buffer(0).inputFlit(New Flit(3, i + 1, 0, 0, 5, New SolidBrush(colours(i)), 0))
        Next
        form.load_num_flitperNode()
        form.load_flitcolors(0)
        Using picture = Painted(form.DrawingArea)
            Dim drawn As New HashSet(Of Integer)
            For x As Integer = 0 To picture.Width - 1
                For y As Integer = 0 To picture.Height - 1
                    drawn.Add(picture.GetPixel(x, y).ToArgb())
                Next
            Next
            Assert.All(colours, Sub(c) Assert.Contains(c.ToArgb(), drawn))
        End Using
        main.Close()
    End Sub
End Class
