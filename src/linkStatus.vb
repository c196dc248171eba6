''' <summary>
''' Groups a link's identifier, remaining latency, downstream target and direction string as public
''' fields, with no behavior.
''' </summary>
Public Class linkStatus
    Public linkID As Integer
    Public latencyLeft As Integer
    Public downstreamNode As Integer
    Public downstreamBuffer As Integer
    Public direction As String
End Class
