''' <summary>
''' Lets the user pick insurer numbers, which are listed from kenshin2.allHokensha on load. The
''' choice is returned through the shared kenshin2.hokenshaListSelectedItems before the form closes.
''' Cancel and a confirmed empty selection both set that shared list to Nothing. Otherwise each
''' selected item is appended to it.
''' </summary>
Public Class KenshinSelectZip

    Private Sub KenshinSelectZip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim KenshinHokenshaNo As String
        Dim strErrMsg As String = ""

        For Each KenshinHokenshaNo In kenshin2.allHokensha
            HokenshaList.Items.Add(KenshinHokenshaNo)
        Next
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        kenshin2.hokenshaListSelectedItems = Nothing

        On Error GoTo error_handle
        Call CommonAccessClass.CloseForm(Me.Name)

        Exit Sub

error_handle:
        MsgBox(Err.Description)
        ' A failure while closing is shown in a message box, then execution resumes at the next
        ' statement, which exits the handler.
        Resume Next
    End Sub

    Private Sub Out_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Out.Click

        Dim result As Integer
        If HokenshaList.SelectedItems.Count = 0 Then
            result = MsgBox("保険者が指定されていないのでアーカイブファイルを出力しません。よろしいですか？", MsgBoxStyle.YesNo)
            If result = vbNo Then
                Exit Sub
            Else
                kenshin2.hokenshaListSelectedItems = Nothing
            End If
        Else
            Dim selectedItem
            For Each selectedItem In HokenshaList.SelectedItems
                ' Items are appended to the existing shared list, so that list must already be
                ' created before this runs.
                kenshin2.hokenshaListSelectedItems.Add(selectedItem)
            Next
        End If

        On Error GoTo error_handle
        Dim strFormName_F As String
        '入力フォーム名
        strFormName_F = "KenshinFDOutMonths"

        Call CommonAccessClass.CloseForm(Me.Name)
        Me.Close()

        Exit Sub

error_handle:
        MsgBox(Err.Description)
        Resume Next
    End Sub
End Class
