Option Strict Off
Option Explicit On

'------------------------------------------------------------------------------------------
' 共通関数
'------------------------------------------------------------------------------------------
Module comfn
    ''' <summary>
    ''' Shows a message owned by frmMain and writes it to the log after strLogText (e.g.
    ''' "EXIST_CD_DRIVE = NG "). In an automatic run (/auto) nobody is there to answer, so the
    ''' message only goes to the log.
    ''' </summary>
    ''' <param name="intDefaultButton">既定のボタン（0：1番目）</param>
    ''' <param name="blnWriteLog">ログに書く</param>
    Public Function MessageBoxShow(ByVal strText As String, ByVal strCaption As String, _
                                   ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, _
                                   ByVal strLogText As String, ByVal intDefaultButton As Integer, _
                                   ByVal blnWriteLog As Boolean) As DialogResult
        If blnWriteLog = True Then
            Log.Write(strLogText & strText & " " & NowDateTime())
        End If
        If gblnAutoExecute = True Then
            Return DialogResult.None
        End If
        Return MessageBox.Show(frmMain, strText, strCaption, buttons, icon, _
                               CType(intDefaultButton * &H100, MessageBoxDefaultButton))
    End Function
End Module
