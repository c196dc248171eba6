''' <summary>
''' The static X-Y tables of a 16-node network: nextHop(destination) is the link out, 0 at home;
''' and the rule for filling an entry one route at a time.
''' </summary>
Public Class RoutingTableTests

    ''' <summary>
    ''' The arguments alternate direction and link ID, so ("Top", 11, "Right", 12) gives two
    ''' linkStatus entries, in a table for 16 nodes.
    ''' </summary>
    Private Function Table(topologySel As Integer, nodeID As Integer, ParamArray directionAndLink() As Object) As routerTable
        Dim links = Enumerable.Range(0, directionAndLink.Length \ 2).Select(
            Function(i) New linkStatus With {.direction = directionAndLink(2 * i), .linkID = directionAndLink(2 * i + 1)}).ToArray()
        Dim result As New routerTable(16, nodeID, 0)
        result.initStaticTable(topologySel, links.Length, links)
        Return result
    End Function

    <Fact>
    Sub MeshGoesAlongTheRowBeforeTheColumn()
        ' Node 5 is row 1, column 1 of the 4 x 4 grid; node 15 lies down and to the right, yet the
        ' table picks Right (12), taking the row first.
        Dim t = Table(1, 5, "Top", 11, "Right", 12, "Bottom", 13, "Left", 14)
        Assert.Equal(0, t.getNextHop(5))
        Assert.Equal(12, t.getNextHop(7))
        Assert.Equal(14, t.getNextHop(4))
        Assert.Equal(11, t.getNextHop(1))
        Assert.Equal(13, t.getNextHop(13))
        Assert.Equal(12, t.getNextHop(15))
        Assert.Equal(14, t.getNextHop(0))
    End Sub

    <Fact>
    Sub TorusGoesTheShorterWayRound()
        ' From node 0, node 3 is one hop left over wrap link 4 against three hops right, and node
        ' 12 is one hop up over link 20.
        Dim t = Table(2, 0, "Right", 1, "Left", 4, "Bottom", 17, "Top", 20)
        Assert.Equal(0, t.getNextHop(0))
        Assert.Equal(1, t.getNextHop(1))
        Assert.Equal(4, t.getNextHop(3))
        Assert.Equal(17, t.getNextHop(4))
        Assert.Equal(20, t.getNextHop(12))
        Assert.Equal(4, t.getNextHop(15))
    End Sub

    <Fact>
    Sub AnEmptyEntryTakesTheFirstRouteOfferedAndThenOnlyACheaperOne()
        Dim t As New routerTable(16, 5, 0)
        Assert.True(t.checkTableEntry(9, 3, 12))
        t.setTableEntry(9, 3, 12)
        ' The second argument is compared as a cost: with 3 stored, another 3 is refused and 2 is
        ' taken.
        Assert.False(t.checkTableEntry(9, 3, 14))
        Assert.True(t.checkTableEntry(9, 2, 14))
    End Sub

    <Fact>
    Sub FlattenedButterflyTakesTheDirectLink()
        Dim t = Table(3, 15, "Left0", 41, "Left1", 42, "Left2", 43, "Top0", 44, "Top1", 45, "Top2", 46)
        Assert.Equal(0, t.getNextHop(15))
        Assert.Equal(41, t.getNextHop(14))
        Assert.Equal(42, t.getNextHop(13))
        Assert.Equal(43, t.getNextHop(12))
        Assert.Equal(44, t.getNextHop(11))
        Assert.Equal(45, t.getNextHop(7))
        Assert.Equal(46, t.getNextHop(3))
        ' Node 0 shares neither row nor column with node 15, so the flit goes first to node 12 in
        ' node 15's row, over Left2.
        Assert.Equal(43, t.getNextHop(0))
    End Sub
End Class
