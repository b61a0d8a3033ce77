' Prepares and builds per-insurer zip archives. MakeKenshinPathArray turns the insurer names
' selected on the kenshin2 form into the list of created folders to archive, and rewrites the
' selection so it lines up with that list. MakeKenshinZipArchive creates an empty zip under
' zipRootPath, copies a folder into it through the Windows Shell, and blocks until the
' asynchronous copy has finished.
Option Strict Off
Option Explicit On
Module kenshin_zip
    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    ' 送り先保険者のフォルダパス(dir)を選択したオブジェクト
    Public Function MakeKenshinPathArray() As Collection
        Dim PathArray As New Collection
        Dim hokenshaName As Object
        Dim selected As New Collection
        Dim kubun As Integer

        For Each hokenshaName In kenshin2.hokenshaListSelectedItems
            ' Paths follow selection order; each selected name is the key into createdFolders.
            ' 健診（_1）と指導（_2）のフォルダがあればそれぞれを、その保険者の名前と組にして返す。
            For kubun = 1 To 2
                If kenshin2.createdFolders.Contains(hokenshaName & "_" & kubun) Then
                    PathArray.Add(kenshin2.createdFolders.Item(hokenshaName & "_" & kubun))
                    selected.Add(hokenshaName)
                End If
            Next
        Next
        ' The selection now has one entry per returned path at the same index: a name with both
        ' folders appears twice, and a name with neither is dropped.
        kenshin2.hokenshaListSelectedItems = selected

        MakeKenshinPathArray = PathArray
    End Function
    ' フォルダからアーカイブ
    Public Function MakeKenshinZipArchive(ByVal zipRootPath As String, ByVal FolderPath As String) As Integer
        Dim FileCount As Integer
        Dim fs As Object
        Dim NameSpacefolder As Object
        Dim ZipFileName As String
        Dim ZipFile As Object
        Dim ReturnGetAbsolutePathName As String

        Dim answer As Integer
        Dim shellframe As Object

        fs = CreateObject("Scripting.FileSystemObject")
        shellframe = CreateObject("Shell.Application")

        FolderPath = fs.GetAbsolutePathName(FolderPath)

        ' zipRootPath must end with a separator; for example, "C:\out\" and folder "work\A_1" give
        ' "C:\out\A_1.zip".
        ZipFileName = zipRootPath & fs.GetFileName(FolderPath) & ".zip"

        If fs.FileExists(ZipFileName) Then
            answer = MsgBox("アーカイブファイル(" & ZipFileName & ")が既に存在しています。上書きしてよろしいですか？", _
                             vbYesNo)
            If answer = vbNo Then
                Exit Function
            Else
                Call fs.DeleteFile(ZipFileName)
            End If
        End If

        ZipFile = fs.CreateTextFile(ZipFileName, True)
        ' Writes an empty zip archive record so that Shell.Application can open the file as a
        ' folder below.
        ZipFile.Write("PK" & Chr(5) & Chr(6) & New String(Chr(0), 18))
        ZipFile.Close()
        ZipFile = Nothing
        On Error Resume Next
        NameSpacefolder = shellframe.Namespace(ZipFileName)
        On Error GoTo 0
        If NameSpacefolder Is Nothing Then
            MakeKenshinZipArchive = -1
            Exit Function
        End If

        ReturnGetAbsolutePathName = fs.GetAbsolutePathName(FolderPath)

        ' This is the item count before the copy (0 for the new archive); the wait loop ends once
        ' the copied folder adds an item.
        FileCount = NameSpacefolder.Items.count
        NameSpacefolder.CopyHere(shellframe.Namespace(ReturnGetAbsolutePathName))
        ' CopyHere returns before the copy completes, so wait until the item appears in the zip
        ' and the file can be opened for writing, pumping messages meanwhile.
        Do While NameSpacefolder.Items.count <= FileCount
            Sleep(100)
            Call System.Windows.Forms.Application.DoEvents()
        Loop
        On Error Resume Next
        ' Mode 8 opens the file for appending, which fails while the shell still holds it, so the
        ' loop retries every 100 ms and clears Err on each pass.
        Do
            Err.Clear()
            ZipFile = fs.OpenTextFile(ZipFileName, 8)
            If Err.Number = 0 Then
                ZipFile.Close()
                ZipFile = Nothing
                Exit Do
            End If
            Sleep(100)
            Call System.Windows.Forms.Application.DoEvents()
        Loop
        On Error GoTo 0
        MakeKenshinZipArchive = 0
    End Function

End Module
