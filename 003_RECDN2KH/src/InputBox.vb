''' <summary>
''' Lets the user type or browse to a folder path and reports it through the public FolderPath
''' field: OK copies the text box into it, and Cancel stores the literal string "Nothing" instead.
''' </summary>
Public Class InputBoxForm

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Public FolderPath, MsgStr As String

    Private Sub InputBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        FolderPath = "Nothing"
    End Sub

    Private Sub btnGetFolderPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetFolderPath.Click

        Dim fd As New FolderBrowserDialog
        fd.ShowDialog()
        Dim path As String
        path = fd.SelectedPath
        fd.Dispose()

        ' An empty selection keeps whatever path is already in the text box.
        If path = "" Then
            Return
        End If

        tbFilePath.Text = path

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        FolderPath = tbFilePath.Text

    End Sub


End Class
