''' <summary>
''' 処理の進み具合を label_status に示す画面（レセ電算ファイル作成の後始末）。
''' </summary>
Public Class FileDisk
End Class
