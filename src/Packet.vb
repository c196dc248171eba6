''' <summary>
''' Holds one packet's ID, source, destination, brush, starting cycle and size; the constructor only
''' copies its arguments, and Node.newPacket later splits size into flits by the flit size.
''' </summary>
Public Class Packet
    Public destination As Integer
    Public packetID As Integer
    Public size As Integer
    Public source As Integer
    Public color As SolidBrush
    Public initial_cycle As Integer

    Sub New(ByVal id As Integer, ByVal sourceNode As Integer, ByVal destNode As Integer, ByVal colorIN As SolidBrush, ByVal initialcycleIN As Integer, ByVal packetSize As Integer)
        packetID = id
        source = sourceNode
        destination = destNode
        color = colorIN
        initial_cycle = initialcycleIN
        size = packetSize
    End Sub

End Class
