''' <summary>
''' 処理の進み具合を label_status に示す画面（レセ電算ファイル作成）。
''' </summary>
Public Class a
End Class
