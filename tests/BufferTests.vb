''' <summary>
''' The input and link buffers of a router.
''' </summary>
Public Class BufferTests

    ''' <summary>
    ''' Settings are written first so every buffer here starts from buffersize 4 and bufferDesign 3,
    ''' whatever an earlier test left in the shared My.Settings.
    ''' </summary>
    Private Function NewBuffer(bufferID As Integer) As buffer
        My.Settings.buffersize = 4
        My.Settings.bufferDesign = 3
        Return New buffer(4, 0, bufferID, New debug(1), "test")
    End Function

    <Fact>
    Sub FirstInFirstOutAndFullAtItsSize()
        Dim b = NewBuffer(1)
        For id As Integer = 1 To 3
            b.inputFlit(NewFlit(0, 1, id))
        Next
        Assert.False(b.isFull())
        b.inputFlit(NewFlit(0, 1, 4))
        Assert.True(b.isFull())
        ' The Select is lazy, so outputFlit runs only as Assert.Equal walks the sequence, once per
        ' position; the IDs must come back 1 to 4 in the order they went in, leaving the buffer
        ' empty.
        Assert.Equal({1, 2, 3, 4}, Enumerable.Range(1, 4).Select(Function(i) CType(b.outputFlit(), Flit).packetID))
        Assert.True(b.isEmpty())
    End Sub

    <Fact>
    Sub AFlitPastTheSizeIsDroppedUnlessTheBufferGrows()
        Dim fixedSize = NewBuffer(1)
        Dim growing = NewBuffer(1)
        growing.dynamicBuffering = True
        For id As Integer = 1 To 6
            fixedSize.inputFlit(NewFlit(0, 1, id))
            growing.inputFlit(NewFlit(0, 1, id))
        Next
        ' Six flits go into four slots: IDs 5 and 6 are dropped and logged, while the growing
        ' buffer keeps all six.
        Assert.Equal(2, fixedSize.flitsdropped)
        Assert.Contains("Packet5 was dropped at node 0.", fixedSize.flowControl_string)
        Assert.Equal("1, 2, 3, 4", fixedSize.ToString())
        Assert.Equal(0, growing.flitsdropped)
        Assert.Equal("1, 2, 3, 4, 5, 6", growing.ToString())
        Assert.Equal({1, 2, 3, 4, 5, 6}, Enumerable.Range(1, 6).Select(Function(i) CType(growing.outputFlit(), Flit).packetID))
    End Sub

    <Fact>
    Sub SendingFromALinkBufferSetsItsCredit()
        Dim link = NewBuffer(1)
        Dim input = NewBuffer(0)
        link.inputFlit(NewFlit(0, 1))
        input.inputFlit(NewFlit(0, 1))
        link.outputFlit()
        input.outputFlit()
        ' Both buffers saw the same flit in and out; only the one with bufferID 1 ends with Credit
        ' set.
        Assert.True(link.Credit)
        Assert.False(input.Credit)
    End Sub
End Class
