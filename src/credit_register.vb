''' <summary>
''' Counts credits for sending to one buffer of a destination node over one link. The count starts
''' at the buffer size; flit_sent takes one away and credit_received gives one back.
''' </summary>
Public Class credit_register
    Public credit_count As Integer
    Public node As Integer
    Public buffer As Integer
    Public linkID As Integer

    Public Sub New(ByVal node_dest As Integer, ByVal dest_buffer As Integer, ByVal linkIDin As Integer, ByVal buffersizeIN As Integer)
        node = node_dest
        buffer = dest_buffer
        linkID = linkIDin
        credit_count = buffersizeIN
    End Sub

    Sub credit_received()
        credit_count = credit_count + 1
    End Sub

    Sub flit_sent()
        credit_count = credit_count - 1
    End Sub

End Class
