''' <summary>
''' 特定健診 XML のチェックの進み具合を label_status に示す画面。
''' </summary>
Public Class KenshinCheckProgressForm
End Class
