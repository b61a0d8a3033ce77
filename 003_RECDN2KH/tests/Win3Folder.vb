''' <summary>
''' A /drs/win3 of a test's own: everything that the folder holds but the link C: is moved aside (a database left under
''' another spelling, RECDN2KH.MDB, would be opened in place of the test's own), the settings that 003 ships are laid
''' out, and at the end what the test left goes and the files moved aside come back.
''' </summary>
Friend Class Win3Folder
    Implements IDisposable

    Friend Const Win3 As String = "/drs/win3"
    Private ReadOnly aside As String = "/drs/recdn2kh-tests-" & Guid.NewGuid().ToString("N")

    Public Sub New()
        Directory.CreateDirectory(Win3)
        Directory.CreateDirectory(aside)
        For Each entry As String In Directory.GetFileSystemEntries(Win3)
            If Path.GetFileName(entry) <> "C:" Then Directory.Move(entry, Path.Combine(aside, Path.GetFileName(entry)))
        Next
        For Each file As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "win3"))
            System.IO.File.Copy(file, Path.Combine(Win3, Path.GetFileName(file)))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each entry As String In Directory.GetFileSystemEntries(Win3)
            If Path.GetFileName(entry) = "C:" Then Continue For
            If Directory.Exists(entry) Then Directory.Delete(entry, True) Else System.IO.File.Delete(entry)
        Next
        For Each entry As String In Directory.GetFileSystemEntries(aside)
            Directory.Move(entry, Path.Combine(Win3, Path.GetFileName(entry)))
        Next
        Directory.Delete(aside, True)
    End Sub
End Class
