Option Strict Off
Option Explicit On

'------------------------------------------------------------------------------------------
' メイン画面：開始で更新処理（MainCheck）を実行する。/auto の場合は表示後に自動実行して終了する
'------------------------------------------------------------------------------------------
Public Class frmMain

    ''' <summary>
    ''' Load runs before Shown, so the paths, title and option flags set here are ready before an
    ''' automatic run starts.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The program's folder is the CD: Installer.xml and the files to install sit there.
        gstrAppPath = My.Application.Info.DirectoryPath
        gstrInstallerXmlPath = gstrAppPath & "\Installer.xml"
        gstrAppTitle = Me.Text
        lblMsg.Text = ""

        '起動オプション
        For Each strArg As String In My.Application.CommandLineArgs
            ' Options are matched in any case; a repeated flag changes nothing, an unrecognised
            ' argument is ignored, and with several /drsdir= arguments the last one wins.
            Select Case LCase(strArg)
                Case "/auto" : gblnAutoExecute = True
                Case "/updagent" : gblnAutoExecuteUpdAgent = True
                Case "/noupdagent" : gblnAutoExecuteUpdAgentNo = True
                Case "/dbupdate" : gblnAutoExecuteDBUpdate = True
                Case "/dbupdateoption" : gblnAutoExecuteDBUpdateOption = True
                Case "/recovery" : gblnRecovery = True
                Case Else
                    If LCase(strArg).StartsWith("/drsdir=") Then
                        ' Mid is 1-based, so start 9 falls just after the "=": "/drsdir= C:\DRS"
                        ' gives "C:\DRS" after Trim, and the path keeps the argument's own case.
                        gstrDrsDir = Trim(Mid(strArg, Len("/drsdir=") + 1))
                    ElseIf LCase(strArg).StartsWith("/serverdrsdir=") Then
                        gServerDrsDir = Trim(Mid(strArg, Len("/serverdrsdir=") + 1))
                    End If
            End Select
        Next
    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        '自動実行：更新処理を行い、終了する
        If gblnAutoExecute = True Then
            ' Refresh paints the form before MainCheck holds the UI thread, and the form is then
            ' closed without waiting for the user.
            Me.Refresh()
            MainCheck(True)
            Me.Close()
        End If
    End Sub

    '開始
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStart.Click
        ' A manual run passes False and leaves the form open afterwards, so Start can be pressed
        ' again.
        MainCheck(False)
    End Sub

    '終了
    Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub
End Class
