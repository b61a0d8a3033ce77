Option Strict Off
Option Explicit On

''' <summary>
''' レセ電算請求データチェックの本体と、長い処理の中断フラグ。
''' </summary>
Module ch_ErrorCheckMain
    ''' <summary>
    ''' 処理の中断状態：0 正常、1 中断（エラー・キャンセル）、2 読み込みを途中で打ち切ったが結果は使える。
    ''' </summary>
    Public flag_Chudan As Integer

    ''' <summary>
    ''' CSVPath（ワイルドカード可）のレセ電算ファイルを検査し、結果をエラー一覧の表に残す。検査した件数を返す。
    ''' </summary>
    Public Function ch_rececheck(ByVal CSVPath As String, ByVal status As Label, Optional ByVal opt As Integer = 0) As Integer
        Throw New NotImplementedException("7")
    End Function
End Module
