''' <summary>
''' Resolves logical file names to real paths using entries from file.tbl in the current directory.
''' GetFullPathFromFileTable reloads the table into the module-level array through GetFileTablePath
''' and SetFileTable. GetDefinedFilePath then splits the name, and GetPathFromLines finds a matching
''' entry with FindALineFromLines and rewrites it into a path. The array and the table path are
''' shared module state, so lookups depend on the last load. A missing table or a missing entry ends
''' the whole program instead of returning an error.
''' </summary>
Module FILETABLE関係
    ''' <summary>
    ''' Path of the table last loaded, returned by GetCurrentFileTable.
    ''' </summary>
    Public m_strFileTablePath As String
    ''' <summary>
    ''' Trimmed, non-empty table entries, searched in order by FindALineFromLines.
    ''' </summary>
    Public m_strFileTableLines() As String

    'main
    Public Function GetFullPathFromFileTable(ByVal FileName As String) As String
        'This function converts a relative path into a full path by referring "FILETABLE"
        Dim result As String = ""
        Dim strFullPath_FromFileTable As String
        Dim nRtn As Integer
        nRtn = GetFileTablePath(strFullPath_FromFileTable)
        ' 0 means file.tbl is missing and -1 means it could not be read. The whole program ends here instead of returning.
        If nRtn < 1 Then
            MsgBox(strFullPath_FromFileTable & " がありません。終了します。")
            End
        End If
        ' The variable is reused: it now carries the logical name in and receives the resolved
        ' path back from GetDefinedFilePath.
        strFullPath_FromFileTable = FileName
        nRtn = GetDefinedFilePath(strFullPath_FromFileTable)
        result = strFullPath_FromFileTable
        Return result
    End Function

    'sub
    Public Function SetFileTable(ByVal FileTablePath As String) As Integer
        'Check "File.Tbl" Assign to m_strFileTableLine(x)
        On Error GoTo SFTERR
        Dim i As Integer
        Dim str As String

        'check "file.tbl" file
        m_strFileTablePath = FileTablePath
        ' Returns 0 when the file does not exist, -1 when reading fails and 1 on success.
        If Dir$(m_strFileTablePath) = "" Then
            Return 0
        End If


        i = 0
        ReDim Preserve m_strFileTableLines(i)

        FileOpen(20, m_strFileTablePath, OpenMode.Input)

        Do While EOF(20) = False
            ' Input reads comma- or line-delimited fields, so each stored entry is one field
            ' rather than necessarily a whole line.
            Input(20, str)
            str = Trim(str)
            If Len(str) = 0 Then _
                Continue Do
            ReDim Preserve m_strFileTableLines(i)
            m_strFileTableLines(i) = str
            i = i + 1
        Loop
        FileClose(20)

        Return 1

SFTERR:
        ' File number 20 is fixed, so the error path closes it before returning -1.
        FileClose(20)
        Return -1

    End Function

    Public Function GetCurrentFileTable() As String
        'カレントのファイルテーブルパスを返却する
        GetCurrentFileTable = m_strFileTablePath
    End Function

    'subsub
    'この関数は相対パスを get defined file path from 'file.tbl'　で絶対パスに変換する
    Public Function GetDefinedFilePath(ByRef FileName As String) As Integer
        On Error GoTo GEFPERR
        Dim nStatus As Integer
        Dim strPathFromLines As String
        Dim strFileName As String
        Dim strExtention As String
        ' Only the name and extension are kept, so home.dat splits into home and .dat, and any
        ' drive or folder is ignored.
        SplitPath(FileName, Extention:=strExtention, FileName:=strFileName)
        nStatus = GetPathFromLines(strFileName, strExtention, strPathFromLines)
        FileName = strPathFromLines
        Return 1

GEFPERR:
        Return -1
    End Function

    'subsubsub
    Private Function GetPathFromLines(ByVal FileName As String, ByVal FileExtension As String, ByRef PathFromLines As String) As Integer
        Dim strLineFromLines As String = ""
        Dim nStatus As Integer
        '与えられた拡張子を持つファイル名に一致ずる行をファイルテーブルから得る
        nStatus = FindALineFromLines(FileName & FileExtension, "*" & FileExtension, strLineFromLines)
        ' Only the first * is replaced, so the entry \drs\*.dat becomes \drs\home.dat for the name
        ' home.
        ReplaceStr(strLineFromLines, "*", FileName)
        If nStatus < 1 Then
            MsgBox(CurDir() & "\File.Tblに" & FileName & FileExtension & "がありません。データ作成を中止します。")
            End
        End If
        ReplaceStr(strLineFromLines, "#define", "")
        strLineFromLines = Trim(strLineFromLines)
        ' A path rooted at a single backslash gets the current directory's drive, giving for
        ' example C:\drs\home.dat. Paths starting with two backslashes are left alone.
        If Mid(strLineFromLines, 1, 1) = "\" And Not Mid(strLineFromLines, 2, 1) = "\" Then _
            strLineFromLines = Left(System.IO.Directory.GetCurrentDirectory(), 2) & strLineFromLines

        PathFromLines = strLineFromLines
        Return 1
    End Function

    'subsubsub
    Private Function FindALineFromLines(ByVal pattern1 As String, ByVal pattern2 As String, ByRef LineInLines As String) As Integer
        On Error GoTo FALERR
        'パターン１が一致する行をファイルテーブルから得る
        '　一致しないときはパターン２が一致する行をファイルテーブルから得る
        '　pattern1 or pattern2が一致すれば値を返し、一致しないときは0を返す
        Dim i As Integer
        Dim j As Integer
        Dim m As Integer = 0
        Dim nstatus As Boolean = False

        LineInLines = ""

        j = UBound(m_strFileTableLines)
        ' Lines are scanned in order. The first pattern1 hit wins; the first pattern2 hit is used
        ' only when no line matches pattern1.
        For i = 0 To j
            If InStr(1, m_strFileTableLines(i), pattern1, CompareMethod.Text) > 0 Then
                m = 1
                nstatus = True
                LineInLines = m_strFileTableLines(i)
                Exit For
            ElseIf m = 0 And (InStr(1, m_strFileTableLines(i), pattern2, CompareMethod.Text) > 0) Then
                m = 2
                nstatus = True
                LineInLines = m_strFileTableLines(i)
            End If
        Next i
        ' Returns 1 for an exact hit, 2 for a wildcard-only hit and 0 for none. Errors give -1.
        Return m
FALERR:
        Return -1

    End Function

    'subsubsub
    Private Sub ReplaceStr(ByRef dstStr As String, ByVal replFrom As String, ByVal replTo As String)
        Dim ccnt As Integer
        Dim replCnt As Integer
        Dim replPos As Integer
        Dim replStr As String

        ' Replaces only the first case-insensitive match. For "ab*cd" with * replaced by x,
        ' replPos is 3, so "ab" is kept and "x" added. ccnt is 5-3-1+1 = 2, which keeps "cd" and
        ' gives "abxcd".
        replPos = InStr(1, dstStr, replFrom, CompareMethod.Text)
        replCnt = Len(replFrom)
        ccnt = Len(dstStr)

        If replPos = 0 Then
            Exit Sub
        End If

        If replPos = 1 Then
            replStr = ""
        Else
            replStr = Left(dstStr, replPos - 1)
        End If
        replStr = replStr & replTo
        ccnt = ccnt - replPos - replCnt + 1

        If ccnt > 0 Then
            replStr = replStr & Right(dstStr, ccnt)
        End If
        dstStr = replStr
    End Sub

    'subsubsub
    Private Sub SplitPath(ByVal FullPath As String, Optional ByRef Drive As String = "", Optional ByRef Path As String = "", Optional ByRef FileName As String = "", Optional ByRef Extention As String = "")

        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer

        p1 = 1
        p2 = InStr(p1, FullPath, ":", CompareMethod.Text)
        If p2 <> 0 Then
            Drive = Trim(Mid(FullPath, p1, p2 - p1 + 1))
        Else
            Drive = ""
        End If

        ' Drive text runs up to and including the first colon, so C:\a\b.txt gives C: and the scan
        ' starts at position 3.
        p1 = p2 + 1
        p3 = p1
        Do
            p2 = p3
            ' The loop stops with p2 just after the last backslash. For C:\a\b.txt p2 is 6, so
            ' Path is \a\.
            p3 = InStr(p3, FullPath, "\", CompareMethod.Text) + 1
        Loop While p3 <> 1
        If p2 <> p1 Then
            Path = Trim(Mid(FullPath, p1, p2 - p1))
        Else
            Path = ""
        End If

        p1 = p2
        p3 = p1
        Do
            p2 = p3
            ' The same scan for the last dot ends with p2 at 8, giving FileName b and Extention
            ' .txt, including the dot.
            p3 = InStr(p3, FullPath, ".", CompareMethod.Text) + 1
        Loop While p3 <> 1

        If p2 <> p1 Then
            FileName = Trim(Mid(FullPath, p1, p2 - p1 - 1))
            If p2 <> 0 Then
                Extention = Trim(Mid(FullPath, p2 - 1))
            Else
                Extention = ""
            End If
        Else
            ' With no dot, the whole remainder is the name and the extension is empty.
            FileName = Trim(Mid(FullPath, p1))
            Extention = ""
        End If

    End Sub

    'subsubsub
    Public Function GetFileTablePath(ByRef FileTablePath As String) As Integer

        Dim nStatus As Integer

        ' The table is always read from the current directory, so changing that directory
        ' redirects every lookup.
        FileTablePath = System.IO.Directory.GetCurrentDirectory() & "\file.tbl"
        nStatus = SetFileTable(FileTablePath)
        Return nStatus
    End Function

    'サブルーチン（鬼門）
    'home.datレジストリ内のキーの値を取得する
    Public Function ReadHomeDat(ByVal [key] As String) As String
        Dim str As String
        Dim wLine As String
        Dim i As Integer
        Dim flg As Integer = 0
        Dim chk As Integer
        Dim wStr As String

        i = FreeFile()
        ' The path is resolved through the table, which ends the program if home.dat has no entry.
        str = GetFullPathFromFileTable("home.dat")
        FileOpen(i, str, OpenMode.Input)
        Do While EOF(i) = False
            wLine = LineInput(i)
            ' Keys are matched only from the marker line onward.
            If InStr(wLine, "drslicense_start", CompareMethod.Binary) Then
                flg = 1
            End If
            If flg = 1 Then
                chk = InStr(wLine, key, CompareMethod.Binary)
                If chk Then
                    ' Expects the key at the start of the line followed by one separator, so key
                    ' abc on line abc=xyz gives xyz. A later matching line overwrites an earlier
                    ' one, and with no match the result is Nothing.
                    wStr = wLine.Substring(key.Length + 1)
                End If
            End If
        Loop
        FileClose(i)

        Return wStr
    End Function
End Module
