Option Strict On
Option Explicit On

' Stand-in for the VB runtime's numbered-file functions (Microsoft.VisualBasic.FileSystem: FileOpen,
' FileClose, FreeFile, Print, PrintLine, LineInput, Input, EOF, LOF, Seek) and for ChDrive.
' Mono's runtime reads and writes these files as UTF-8 whatever the code page, while on
' Japanese Windows they are in the ANSI code page 932 (Shift_JIS): RECEIPTC.UKE and the other claim files,
' .HEN/.SAH, file.tbl, home.dat, the logs. Names are matched whatever their case, as on Windows (Mono
' does not fold case). ChDrive throws for a Linux path, and MkDir makes one folder named "X:\a\b\" for a
' path with backslashes. This module sits in the project's root namespace, so its members shadow
' Microsoft.VisualBasic's for every unqualified call. The members take the arguments that the callers
' pass (003: Input, Output and Append files of text).
Module VBFileSystem

    Private ReadOnly Ansi As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

    Private Class NumberedFile
        Public Mode As Microsoft.VisualBasic.OpenMode
        Public Stream As System.IO.FileStream
        Public Column As Integer
    End Class

    Private ReadOnly Files As New System.Collections.Generic.Dictionary(Of Integer, NumberedFile)

    Public Sub FileOpen(ByVal FileNumber As Integer, ByVal FileName As String, ByVal Mode As Microsoft.VisualBasic.OpenMode,
                        Optional ByVal Access As Microsoft.VisualBasic.OpenAccess = Microsoft.VisualBasic.OpenAccess.Default,
                        Optional ByVal Share As Microsoft.VisualBasic.OpenShare = Microsoft.VisualBasic.OpenShare.Default,
                        Optional ByVal RecordLength As Integer = -1)
        If Files.ContainsKey(FileNumber) Then Err.Raise(55) ' File already open
        Dim file As New NumberedFile With {.Mode = Mode}
        FileName = LocalPath(FileName)
        Select Case Mode
            Case Microsoft.VisualBasic.OpenMode.Input
                file.Stream = New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            Case Microsoft.VisualBasic.OpenMode.Append
                file.Stream = New System.IO.FileStream(FileName, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.Read)
            Case Else
                file.Stream = New System.IO.FileStream(FileName, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Read)
        End Select
        Files.Add(FileNumber, file)
    End Sub

    ''' <summary>Closes the numbered files (all when none is named); a number that is not open is passed over.</summary>
    Public Sub FileClose(ByVal ParamArray FileNumbers() As Integer)
        If FileNumbers.Length = 0 Then FileNumbers = New System.Collections.Generic.List(Of Integer)(Files.Keys).ToArray()
        For Each number As Integer In FileNumbers
            Dim file As NumberedFile = Nothing
            If Files.TryGetValue(number, file) Then
                file.Stream.Close()
                Files.Remove(number)
            End If
        Next
    End Sub

    Public Function FreeFile() As Integer
        For number As Integer = 1 To 255
            If Not Files.ContainsKey(number) Then Return number
        Next
        Err.Raise(67) ' Too many files
        Return 0
    End Function

    ''' <summary>Writes the texts; each one after the first starts at the next 14-column print zone.</summary>
    Public Sub Print(ByVal FileNumber As Integer, ByVal ParamArray Output() As Object)
        Dim file As NumberedFile = GetFile(FileNumber)
        For i As Integer = 0 To Output.Length - 1
            If i > 0 Then WriteText(file, Space(14 - file.Column Mod 14))
            WriteText(file, CStr(Output(i)))
        Next
    End Sub

    ''' <summary>Print, then CR LF.</summary>
    Public Sub PrintLine(ByVal FileNumber As Integer, ByVal ParamArray Output() As Object)
        Print(FileNumber, Output)
        WriteText(GetFile(FileNumber), vbCrLf)
        GetFile(FileNumber).Column = 0
    End Sub

    ''' <summary>The next line without its CR, LF or CR LF; past the end is error 62.</summary>
    Public Function LineInput(ByVal FileNumber As Integer) As String
        Dim file As NumberedFile = GetFile(FileNumber)
        If EOF(FileNumber) Then Err.Raise(62) ' Input past end of file
        Dim line As New System.IO.MemoryStream()
        Dim b As Integer = file.Stream.ReadByte()
        Do Until b = -1 OrElse b = 13 OrElse b = 10
            line.WriteByte(CByte(b))
            b = file.Stream.ReadByte()
        Loop
        If b = 13 AndAlso PeekByte(file) = 10 Then file.Stream.ReadByte()
        Return Ansi.GetString(line.ToArray())
    End Function

    ''' <summary>
    ''' One field: leading spaces, tabs and full-width spaces are skipped; a field in double quotes runs to
    ''' the closing quote, any other to the next comma or CR and loses its trailing spaces; the comma, or
    ''' CR LF, that ends it is consumed. Past the end is error 62.
    ''' </summary>
    Public Sub Input(ByVal FileNumber As Integer, ByRef Value As String)
        Dim file As NumberedFile = GetFile(FileNumber)
        Dim c As Integer = PeekChar(file)
        Do While c = 32 OrElse c = 9 OrElse c = &H3000
            ReadChar(file)
            c = PeekChar(file)
        Loop
        If c = -1 OrElse c = 26 Then Err.Raise(62) ' Input past end of file
        If c = 34 Then
            ReadChar(file)
            Value = ReadField(file, """")
        Else
            Value = RTrim(ReadField(file, "," & vbCr))
        End If
        c = PeekChar(file)
        If c = 32 OrElse c = 9 OrElse c = &H3000 OrElse c = 34 Then
            Do
                ReadChar(file)
                c = PeekChar(file)
            Loop While c = 32 OrElse c = 9 OrElse c = &H3000
        End If
        If c = 13 Then
            ReadChar(file)
            If PeekChar(file) = 10 Then ReadChar(file)
        ElseIf c = 44 Then
            ReadChar(file)
        End If
    End Sub

    ''' <summary>True at the end of an input file or at its Ctrl-Z; always True for an output file.</summary>
    Public Function EOF(ByVal FileNumber As Integer) As Boolean
        Dim file As NumberedFile = GetFile(FileNumber)
        If file.Mode <> Microsoft.VisualBasic.OpenMode.Input Then Return True
        Dim b As Integer = PeekByte(file)
        Return b = -1 OrElse b = 26
    End Function

    Public Function LOF(ByVal FileNumber As Integer) As Long
        Return GetFile(FileNumber).Stream.Length
    End Function

    ''' <summary>Moves to the 1-based byte Position.</summary>
    Public Sub Seek(ByVal FileNumber As Integer, ByVal Position As Long)
        If Position <= 0 Then Err.Raise(63) ' Bad record number
        GetFile(FileNumber).Stream.Position = Position - 1
    End Sub

    ''' <summary>
    ''' A Linux path is on the one tree that holds every drive, the current
    ''' drive, so ChDrive of a path that starts with "/" (ImportFromDB.ChangeDirToWin3 passes the first
    ''' three characters of the current folder) changes nothing. Other names go to the runtime.
    ''' </summary>
    Public Sub ChDrive(ByVal Drive As String)
        If Not Drive.StartsWith("/") Then Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
    End Sub

    ''' <summary>Makes the folder and the folders above it that are missing.</summary>
    Public Sub MkDir(ByVal Path As String)
        Microsoft.VisualBasic.FileSystem.MkDir(LocalPath(Path))
    End Sub

    ''' <summary>The path with '/' for '\', each name in the case that it has on disk.</summary>
    Private Function LocalPath(ByVal path As String) As String
        Dim local As String = path.Replace("\"c, "/"c)
        If local.Length > 1 AndAlso local.EndsWith("/") Then Return LocalPath(local.TrimEnd("/"c)) & "/"
        Dim name As String = System.IO.Path.GetFileName(local)
        If name = "" OrElse System.IO.File.Exists(local) OrElse System.IO.Directory.Exists(local) Then Return local
        Dim folder As String = LocalPath(System.IO.Path.GetDirectoryName(local))
        If System.IO.Directory.Exists(If(folder = "", ".", folder)) Then
            For Each entry As String In System.IO.Directory.GetFileSystemEntries(If(folder = "", ".", folder))
                If String.Equals(System.IO.Path.GetFileName(entry), name, StringComparison.OrdinalIgnoreCase) Then name = System.IO.Path.GetFileName(entry)
            Next
        End If
        Return System.IO.Path.Combine(folder, name)
    End Function

    Private Function GetFile(ByVal FileNumber As Integer) As NumberedFile
        Dim file As NumberedFile = Nothing
        If Not Files.TryGetValue(FileNumber, file) Then Err.Raise(52) ' Bad file name or number
        Return file
    End Function

    Private Sub WriteText(ByVal file As NumberedFile, ByVal text As String)
        Dim bytes() As Byte = Ansi.GetBytes(text)
        file.Stream.Write(bytes, 0, bytes.Length)
        file.Column += text.Length
    End Sub

    Private Function PeekByte(ByVal file As NumberedFile) As Integer
        Dim b As Integer = file.Stream.ReadByte()
        If b <> -1 Then file.Stream.Position -= 1
        Return b
    End Function

    ''' <summary>The next character, -1 at the end. A byte 81-9F or E0-FC leads a two-byte character in 932.</summary>
    Private Function ReadChar(ByVal file As NumberedFile) As Integer
        Dim b As Integer = file.Stream.ReadByte()
        If b = -1 Then Return -1
        If (b >= &H81 AndAlso b <= &H9F) OrElse (b >= &HE0 AndAlso b <= &HFC) Then
            Dim trail As Integer = file.Stream.ReadByte()
            If trail <> -1 Then Return AscW(Ansi.GetString(New Byte() {CByte(b), CByte(trail)})(0))
        End If
        Return AscW(Ansi.GetString(New Byte() {CByte(b)})(0))
    End Function

    Private Function PeekChar(ByVal file As NumberedFile) As Integer
        Dim position As Long = file.Stream.Position
        Dim c As Integer = ReadChar(file)
        file.Stream.Position = position
        Return c
    End Function

    ''' <summary>Characters up to one of the terminators or the end (NULs dropped).</summary>
    Private Function ReadField(ByVal file As NumberedFile, ByVal terminators As String) As String
        Dim field As New System.Text.StringBuilder()
        Dim c As Integer = PeekChar(file)
        Do Until c = -1 OrElse c = 26 OrElse terminators.IndexOf(ChrW(c)) >= 0
            ReadChar(file)
            If c <> 0 Then field.Append(ChrW(c))
            c = PeekChar(file)
        Loop
        Return field.ToString()
    End Function

End Module
