''' <summary>
''' レセプト内容表示の明細出力条件（社保の様式）。条件の選択肢と出力は [003-dump]（issue 9）で作る。
''' </summary>
Public Class FDdump_Exp_Shaho
End Class
