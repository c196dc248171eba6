''' <summary>
''' One piece of a packet, identified by packetID and seqNum. currentBufferID, Router_outlink,
''' Router_inlink (the link it last came in on) and hops are not set here and start at 0.
''' </summary>
Public Class Flit
    Public Type As Integer
    Public packetID As Integer
    Public seqNum As Integer
    Public source As Integer
    Public destination As Integer
    Public color As SolidBrush
    Public currentBufferID As Integer
    Public Router_outlink As Integer
    Public Router_inlink As Integer
    Public initial_cycle As Integer
    Public hops As Integer
    Public eSet As Integer

    ''' <summary>
    ''' An empty flit, as queueBuffers fills its slots with.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal typeIN As Integer, ByVal packetID_in As Integer, ByVal flitSeqNum As Integer, ByVal sourceNode As Integer, ByVal destNode As Integer, ByVal colorIN As SolidBrush, ByVal initialcycle As Integer)
        Type = typeIN
        packetID = packetID_in
        seqNum = flitSeqNum
        source = sourceNode
        destination = destNode
        color = colorIN
        initial_cycle = initialcycle

    End Sub


End Class
