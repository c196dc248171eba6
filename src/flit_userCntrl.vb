''' <summary>
''' Bundles a Flit object with two integer fields, buffer and bufferslot.
''' </summary>
Public Class flit_userCntrl

    Public flit As Flit
    Public buffer As Integer
    Public bufferslot As Integer

End Class
