Option Strict Off
Option Explicit On

Partial Module kenshin2

    ''' <summary>
    ''' 特定保健指導の実績時点（中間評価）の情報を XML に加える（AddSaisyuHyoka と同じ作り）。
    ''' </summary>
    Public Sub AddCyukanHyoka(ByVal kanjanum As String, ByVal SIMONTH As String)
        Throw New NotImplementedException("11")
    End Sub

    ''' <summary>
    ''' 支援 A の実施記録の行数を aRowCount に、支援 B の行数を bRowCount に返す。
    ''' </summary>
    Public Sub GetShienAKaisuu(ByVal kanjanum As String, ByVal SIMONTH As String, ByRef aRowCount As Integer, ByRef bRowCount As Integer)
        Throw New NotImplementedException("11")
    End Sub
End Module
