''' <summary>
''' Holds a fixed palette of solid brushes and hands them out in rotation, so successive callers get
''' different colours. The constructor fills the array once, and nextBrush cycles through it with a
''' counter the instance keeps between calls.
''' </summary>
Public Class brushSelect
    Dim NumBrushes As Integer = 30
    ''' <summary>
    ''' NumBrushes gives the upper bound, so the array has 31 slots, indices 0 through 30, which
    ''' matches the constructor's assignments.
    ''' </summary>
    Dim brushes(NumBrushes) As SolidBrush
    Dim brushCount As Integer = 0

    Public Sub New()
        ' Slot 0 is filled, but nextBrush never reaches it, so this colour is never handed out.
        brushes(0) = New SolidBrush(Color.AliceBlue)
        brushes(1) = New SolidBrush(Color.AntiqueWhite)
        brushes(2) = New SolidBrush(Color.DarkOrange)
        brushes(3) = New SolidBrush(Color.DarkGreen)
        brushes(4) = New SolidBrush(Color.Azure)
        brushes(5) = New SolidBrush(Color.Beige)
        brushes(6) = New SolidBrush(Color.Bisque)
        brushes(7) = New SolidBrush(Color.DarkCyan)
        brushes(8) = New SolidBrush(Color.BlanchedAlmond)
        brushes(9) = New SolidBrush(Color.Blue)
        brushes(10) = New SolidBrush(Color.BlueViolet)
        brushes(11) = New SolidBrush(Color.BurlyWood)
        brushes(12) = New SolidBrush(Color.CadetBlue)
        brushes(13) = New SolidBrush(Color.Chartreuse)
        brushes(14) = New SolidBrush(Color.Chocolate)
        brushes(15) = New SolidBrush(Color.Coral)
        brushes(16) = New SolidBrush(Color.CornflowerBlue)
        brushes(17) = New SolidBrush(Color.Cornsilk)
        brushes(18) = New SolidBrush(Color.Crimson)
        brushes(19) = New SolidBrush(Color.Cyan)
        brushes(20) = New SolidBrush(Color.DarkGoldenrod)
        brushes(21) = New SolidBrush(Color.DarkGray)
        brushes(22) = New SolidBrush(Color.Aquamarine)
        brushes(23) = New SolidBrush(Color.DarkKhaki)
        brushes(24) = New SolidBrush(Color.DarkMagenta)
        brushes(25) = New SolidBrush(Color.DarkOliveGreen)
        brushes(26) = New SolidBrush(Color.Aqua)
        brushes(27) = New SolidBrush(Color.DarkOrchid)
        brushes(28) = New SolidBrush(Color.DarkRed)
        brushes(29) = New SolidBrush(Color.DarkSalmon)
        brushes(30) = New SolidBrush(Color.DarkSeaGreen)
    End Sub

    ''' <summary>
    ''' Starting from 0, calls return indices 1, 2, and so on up to 30, then 1 again. Thirty
    ''' brushes repeat in turn, and index 0 is never returned.
    ''' </summary>
    Public Function nextBrush() As SolidBrush
        ' Mod gives 0 to 29, and adding 1 moves to the next index between 1 and 30, inside the
        ' array bound.
        brushCount = brushCount Mod NumBrushes + 1
        ' A given index always returns the same brush object, so callers share these brushes
        ' rather than getting new ones.
        Return brushes(brushCount)
    End Function



End Class
