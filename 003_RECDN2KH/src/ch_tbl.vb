Option Strict Off
Option Explicit On

''' <summary>
''' チェック処理が読んでいるレコード。
''' </summary>
Module ch_tbl
    ''' <summary>検査中のレセプトの RE レコード。</summary>
    Public currentRERecord As String
End Module
