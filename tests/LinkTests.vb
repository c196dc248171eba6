''' <summary>
''' Checks that link 7 between nodes 2 and 3, with latency 2, carries one flit each way at once: a
''' flit sent from node 2 heads for B, and moveforward returns it with the far node and that end's
''' buffer number, 4 at B and 1 at A.
''' </summary>
Public Class LinkTests

    <Fact>
    Sub AFlitComesOutAtTheOtherEndAfterTheLatency()
        Dim link As New BasicLink(7, 2, 3, 2)
        link.A_buffer = 1
        link.B_buffer = 4
        Dim toB = NewFlit(2, 3, 1)
        Dim toA = NewFlit(3, 2, 2)
        link.SendFlit(2, toB)
        link.SendFlit(3, toA)
        Assert.Equal(2, link.getNumFlits())

        ' With latency 2, two calls count down and the third hands the flit out.
        For i As Integer = 1 To 2
            Assert.Null(link.moveforward_toB().flit1)
            Assert.Null(link.moveforward_toA().flit1)
        Next
        Dim atB = link.moveforward_toB()
        Assert.Same(toB, atB.flit1)
        Assert.Equal(3, atB.nextnode)
        Assert.Equal(4, atB.buffer)
        Assert.Equal(1, link.getNumFlits())
        Dim atA = link.moveforward_toA()
        Assert.Same(toA, atA.flit1)
        Assert.Equal(2, atA.nextnode)
        Assert.Equal(1, atA.buffer)
        Assert.Equal(0, link.getNumFlits())
    End Sub
End Class
