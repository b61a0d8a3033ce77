''' <summary>
''' Asks for a folder or drive, hiding itself rather than closing when OK or Cancel is pressed. Both
''' buttons leave their result in FName, and GetFolder hands it over once and then clears it.
''' </summary>
Public Class InputFolderBox

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private FName As String



    Private Sub InputFolderBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Function GetFolder() As String
        Dim FolderName As String = ""
        FolderName = FName
        FName = ""
        Return FolderName
    End Function

    Private Sub OKbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKbutton.Click
        ' An empty box compares equal to Nothing in VB, so it is treated like Cancel and yields
        ' "Nothing".
        If input.Text = Nothing Then
            FName = "Nothing"
            Me.Visible = False
        Else
            FName = input.Text
            ' A single letter is taken as a drive: "D" becomes "D:".
            If Len(FName) = 1 Then
                FName = FName & ":"
            End If
            Me.Visible = False
        End If

    End Sub

    Private Sub Cancelbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        FName = "Nothing"
        Me.Visible = False
    End Sub

    Private Sub Getfbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Getfbutton.Click

        Dim sDir As String
        sDir = RecednChecker.FolderDialog.GetDirectory("フォルダを選択してください", input.Text)

        If sDir = "" Then
            Exit Sub
        End If

        If sDir = "" Then
            Exit Sub
        End If

        input.Text = sDir
    End Sub
End Class
