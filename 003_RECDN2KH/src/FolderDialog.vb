''' <summary>
''' Shows the Windows shell folder-browse dialog and returns the chosen folder as a path string.
''' GetDirectory fills a BROWSEINFO with a title, a flag value and an initial folder, and hands
''' BrowseCallbackProc to the shell. When the dialog starts, the callback sends a select-folder
''' message so that the initial folder is highlighted. After the dialog closes, the returned item
''' list is turned into a path and then freed.
''' </summary>
Module FolderDialog

    ' 付加フォルダ作成時にインストール時にアクセスコントロールによるエラーが
    ' 出る事を回避するため。 2007／04／11
    ' ﾌｫﾙﾀﾞ指定のダイアログを使用する場合
    ' 構造体名変更によるAccessException対応

    Public Structure BROWSEINFO
        Public hOwner As Integer
        Public pidlRoot As Integer
        Public pszDisplayName As String
        Public lpszTitle As String
        Public ulFlags As Integer
        ''' <summary>
        ''' The shell calls this during the dialog; GetDirectory points it at BrowseCallbackProc.
        ''' </summary>
        Public lpfn As CallBackProc
        ''' <summary>
        ''' Holds the initial folder text, which the shell passes back to the callback as lpData.
        ''' </summary>
        Public lParam As String
        Public iImage As Integer
    End Structure

    Public Delegate Function CallBackProc(ByVal hWnd As Integer, ByVal uMsg As Integer, ByVal lParam As Integer, ByVal lpData As Integer) As Integer

    Public Const WM_USER As Integer = &H400
    ''' <summary>
    ''' This is WM_USER plus 102, which is &amp;H466. With wParam 1 the shell reads lParam as a path
    ''' string rather than an item list.
    ''' </summary>
    Public Const BFFM_SETSELECTIONA As Integer = WM_USER + 102
    Public Const BFFM_INITIALIZED As Integer = 1

    'declareしたAPIにアクセス属性をつけてもアクセスエクセプションが発生したので
    'DllImport属性を使う 2007/04/11
    <System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint:="SHGetPathFromIDListA", _
    CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
    ExactSpelling:=True, SetLastError:=True)> _
    Public Function SHGetPathFromIDList(ByVal pidl As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef pszPath As String) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint:="SHBrowseForFolderA", _
    CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
    ExactSpelling:=True, SetLastError:=True)> _
    Public Function SHBrowseForFolder(ByRef lpBrowseInfo As BROWSEINFO) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("ole32.dll", EntryPoint:="CoTaskMemFree", _
    CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
    ExactSpelling:=True, SetLastError:=True)> _
    Public Sub CoTaskMemFree(ByVal pv As Integer)
    End Sub
    <System.Runtime.InteropServices.DllImport("user32", EntryPoint:="SendMessageA", _
    CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
    ExactSpelling:=True, SetLastError:=True)> _
    Public Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lParam As String) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("user32", EntryPoint:="SendMessageA", _
    CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
    ExactSpelling:=True, SetLastError:=True)> _
    Private Function SendMessagePtr(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    Public Function GetDirectory(Optional ByVal Msg As Object = Nothing, Optional ByVal UserPath As Object = Nothing) As String
        Dim udtBI As BROWSEINFO
        Dim lpIDList As Integer
        Dim szTitle As String
        Dim sBuffer As String
        Dim szRet As String
        Dim nPos As Integer
        Dim nRV As Integer

        With udtBI
            .pidlRoot = 0
            If IsNothing(Msg) Then
                .lpszTitle = "フォルダの選択..."
            Else
                .lpszTitle = Msg
            End If
            .ulFlags = 64 'BIF_STATUSTEXT
            .lpfn = AddressOf BrowseCallbackProc

            If IsNothing(UserPath) Then
                ' A backslash and a NUL are appended to the initial folder, so the current
                ' directory C:\work becomes C:\work\ plus a terminator.
                .lParam = CurDir() & "\" & Chr(0)
            Else
                .lParam = UserPath & "\" & Chr(0)
            End If

            ' Blocks until the dialog closes and returns 0 when the user cancels.
            lpIDList = SHBrowseForFolder(udtBI)
            sBuffer = Space(512)
            ' The 512-character buffer is filled in place and NUL-terminated. A zero return, as on
            ' cancel, gives the empty string below.
            nRV = SHGetPathFromIDList(lpIDList, sBuffer)
            ' The shell allocates the item list, so it is freed here once the path has been copied
            ' out.
            CoTaskMemFree(lpIDList)

            If nRV <> 0 Then
                nPos = InStr(sBuffer, vbNullChar)
                ' Keeps only the text before the first NUL, dropping the terminator and the unused
                ' padding.
                GetDirectory = Left(sBuffer, nPos - 1)
            Else
                GetDirectory = ""
            End If

        End With


    End Function

    Public Function BrowseCallbackProc(ByVal hWnd As Integer, ByVal uMsg As Integer, ByVal lParam As Integer, ByVal lpData As Integer) As Integer
        Dim lpOld As Integer
        If uMsg = BFFM_INITIALIZED Then
            ' Runs once, when the dialog is ready. lpData is the BROWSEINFO lParam, so the folder
            ' set in GetDirectory becomes the selection. The function returns its default of 0.
            lpOld = SendMessagePtr(hWnd, BFFM_SETSELECTIONA, 1, lpData)
        End If
    End Function

    Public Function FARPROC(ByVal pfn As Integer) As Integer
        ' Returns the address unchanged.
        FARPROC = pfn
    End Function

End Module
