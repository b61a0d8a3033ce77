Option Strict Off
Option Explicit On

''' <summary>
''' レセプト内容表示の読み込みを中断するときの後始末。
''' </summary>
Module DumpFDUtil
    ''' <summary>
    ''' msg があれば表示し、中断フラグを立てる。一枚目で中断したときは 1（何も読めていない）、
    ''' 二枚目以降なら 2（それまでのディスクの内容でレポートを出せる）。立てたフラグを返す。
    ''' </summary>
    Public Function cancel_utility(ByVal status_maime As Integer, ByVal msg As String) As Integer
        If msg <> "" Then
            MsgBox(msg)
        End If
        ' status_maime above 1 gives 2, and 1, 0 or negative give 1; stopping on the third disk,
        ' for example, sets 2.
        If status_maime > 1 Then
            ch_ErrorCheckMain.flag_Chudan = 2
        Else
            ch_ErrorCheckMain.flag_Chudan = 1
        End If
        Return ch_ErrorCheckMain.flag_Chudan
    End Function
End Module
