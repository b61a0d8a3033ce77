''' <summary>
''' Copies a prepared file, stored locally under "copy" plus the target name, to a second
''' destination: either a floppy in drive A or a folder the user picks. Both functions return 1
''' after a copy and 0 when the user cancels or the drive is not A. They loop back through labels
''' until the user gives an acceptable target or cancels. The source path is relative, so it is read
''' from the current directory.
''' </summary>
Module MakeFukuhon

    Public Function MakefukuhonFD(ByVal driveletter As String, ByVal FileName As String) As Integer


        Dim i As Integer, idx As Integer = 0
        ' Uppercasing lets "a" pass the drive check.
        driveletter = StrConv(driveletter, vbUpperCase)
        If driveletter <> "A" Then
            MsgBox("出力先に指定したドライブがAではないので、副本を作成いたしません。" & vbCrLf & CurDir() & "にある" & FileName & "を手動でコピーしてください。", MsgBoxStyle.Exclamation)
            Return 0
        End If
App:
        idx = MsgBox("副本用のフロッピーをドライブに入れてから「ok」をクリックしてください。" & vbCrLf _
            & "副本を作成しない場合は「キャンセル」をクリックしてください。", MsgBoxStyle.OkCancel)
        If idx = MsgBoxResult.Cancel Then Return 0
        ' Only a SearchDisk result of 0 leads to the emptiness check; any other result shows the
        ' insert prompt again.
        Select Case SearchDisk(driveletter)
            Case 0
                ' A disk holding any file or folder is refused with a warning and the prompt
                ' repeats, so nothing on it is overwritten.
                If Dir(driveletter & ":\" & "*", vbNormal Or vbDirectory) <> "" Then
                    MsgBox("このディスクには既にファイル又はフォルダが存在します。", MsgBoxStyle.Exclamation)
                Else
                    GoTo FDisk
                End If
        End Select
        GoTo App
FDisk:
        FileCopy("copy" & FileName, driveletter & ":\" & FileName)
        MsgBox("副本の作成が完了しました。")

        Return 1

    End Function


    Public Function MakefukuhonFD2(ByVal FolderPath As String, ByVal FileName As String) As Integer

        Dim idx As Integer = 0
        Dim dlgbox As InputBoxForm
        Dim newpath As String
        Dim i As Integer
Retry:
        dlgbox = New InputBoxForm
        dlgbox.info.Text = "副本の出力先を指定してください。" & vbCrLf & "副本を作成しない場合は「キャンセル」をクリックしてください。"
        dlgbox.tbFilePath.Text = FolderPath
        dlgbox.FolderPath = ""
        dlgbox.Visible = True
        ' The loop polls with DoEvents so the form keeps responding. The form ends the wait by
        ' setting FolderPath to non-empty text, and "Nothing" means cancel.
        Do
            Application.DoEvents()
            Select Case dlgbox.FolderPath
                Case ""
                Case Else
                    Exit Do
            End Select
        Loop
        dlgbox.Visible = False
        Select Case dlgbox.FolderPath
            Case "Nothing"
                MsgBox("副本の出力を取りやめました")
                dlgbox.Dispose()
                Return 0
        End Select

        newpath = dlgbox.FolderPath
        dlgbox.Dispose()
        If (Dir(newpath & "\" & FileName, vbNormal) <> "") Then
            i = MsgBox(newpath & "\" & FileName & "には既にRECEIPTC.UKEが存在します。上書きしてもよろしいですか？" & vbCrLf & "再度出力先を選択する場合は「いいえ」を押してください。", MsgBoxStyle.YesNo)

            ' Yes deletes the existing file first, ignoring errors. No reopens a fresh dialog.
            Select Case i
                Case MsgBoxResult.Yes
                    On Error Resume Next
                    Kill(newpath & "\" & FileName)
                    On Error GoTo 0

                Case MsgBoxResult.No
                    GoTo Retry
            End Select
        End If
        FileCopy("copy" & FileName, newpath & "\" & FileName)
        MsgBox("副本の作成が完了しました。")
        Return 1
    End Function
End Module
