''' <summary>
''' Holds one output target: year, month, pid number and paper ID, all four set together by the
''' constructor.
''' </summary>
Public Class RecdnOutTarget
    Public ShinryoYear As Integer
    Public ShintyoMonth As Integer
    Public Pidnum As Integer
    Public PaperID As Integer

    Public Sub New(ByVal syear As Integer, ByVal smonth As Integer, ByVal pid As Integer, ByVal paper As Integer)
        Me.ShinryoYear = syear
        Me.ShintyoMonth = smonth
        Me.Pidnum = pid
        Me.PaperID = paper
    End Sub

End Class
