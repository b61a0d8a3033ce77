' Provides module-level helpers for path strings, a comma-separated field string and a
' unit-character table read through the late-bound DrsUtilCom.DrsUtil COM component. The path
' helpers split a full path into folder, file name and name without extension, and GetFileName
' obtains that path from an open dialog. Unit lookups run both ways, code to character and
' character to code, with Hex2Lng and Lng2Hex converting between text codes and table indexes.
Imports System.Runtime
Module ReceiptShosai

    Public Function GetName(ByVal FieldInfo As String, ByVal fieldname As String) As String
        Dim ret As String
        Dim i As Integer
        Dim j As Integer
        Dim k As String

        ' The slice runs from where fieldname starts up to the next comma. For example, "A x,B y,"
        ' with "B" gives i=5 and j=8, so ret is "B y".
        i = InStr(FieldInfo, fieldname)
        j = InStr(i, FieldInfo, ",")
        ret = Mid(FieldInfo, i, j - i)
        k = ImportFromDB.CutString(ret, " ")
        k = ImportFromDB.CutString(ret, " ")
        k = ImportFromDB.CutString(ret, " ")
        GetName = ret
    End Function

    Public Function GetFileName() As String
        Dim FileName As String
        With New System.Windows.Forms.OpenFileDialog
            ' [ファイル名]にデフォルトで表示する文字列
            FileName = ""

            .FileName = FileName
            ' 初期表示するフォルダ
            .InitialDirectory = "C:\"
            ' [ファイルの種類]に表示する選択肢
            .Filter _
                = "すべてのファイル (*.*)|*.*"
            ' ダイアログタイトル
            .Title = ""
            ' 前回のフォルダの表示（初期値 = True）
            .RestoreDirectory() = True
            ' ダイアログを表示（「開く」ボタンをクリックした時のみTrueを返す）
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' When the dialog is cancelled, FileName stays "", so the caller receives an empty
                ' string.
                FileName = .FileName
            End If

            GetFileName = FileName
            .Dispose()
        End With

    End Function



    Public Function GetOutPutDir(ByVal currentdir As String) As String
        Dim mojisu As Integer
        Dim i As Integer

        mojisu = Len(currentdir)
        i = InStrRev(currentdir, "\")
        ' The result keeps the trailing backslash: "C:\data\in.txt" gives i=8 and "C:\data\". With
        ' no backslash, i=0 and the result is "".
        GetOutPutDir = Mid(currentdir, 1, i)
    End Function
    Public Function GetInputFile(ByVal currentdir As String) As String
        Dim mojisu As Integer
        Dim i As Integer

        mojisu = Len(currentdir)
        i = InStrRev(currentdir, "\")
        ' "C:\data\in.txt" gives "in.txt". With no backslash, i=0 and the whole string is
        ' returned.
        GetInputFile = Mid(currentdir, i + 1)
    End Function
    Public Function GetOutputFile(ByVal FileName As String) As String
        Dim k As String


        k = InStrRev(FileName, ".")
        k = k - 1
        ' The last dot and everything after it are removed, so "in.txt" gives k=2 and "in".
        GetOutputFile = Mid(FileName, 1, k)

    End Function

    Public Function DRSGetTanniChar(ByVal ku_tanni As String) As String
        Dim objCom As Object
        objCom = CreateObject("DrsUtilCom.DrsUtil")

        Dim iFlag As Integer
        Dim strHex As String

        Dim lDec As Integer
        Dim lCount As Integer
        Dim resultString As String

        lDec = Hex2Lng(ku_tanni)

        lCount = objCom.DRSGetTanniCount()
        resultString = Nothing
        ' Only indexes from 0 to lCount-1 are looked up; any other code returns Nothing.
        If lCount > lDec And lDec >= 0 Then
            resultString = objCom.DRSGetTanniChar(lDec, 16)
        End If

        DRSGetTanniChar = resultString
        objCom = Nothing

    End Function


    Public Function DRSGetTanniCode(ByVal ku_tannimoji As String) As String
        Dim objCom As Object
        objCom = CreateObject("DrsUtilCom.DrsUtil")

        Dim lCount As Integer
        Dim c As Integer
        Dim d As Integer
        Dim resultString As String


        lCount = objCom.DRSGetTanniCount()

        For c = 0 To lCount - 1
            resultString = objCom.DRSGetTanniChar(c, 16)
            If resultString = ku_tannimoji Then Exit For
        Next

        ' A For loop that runs to the end leaves c at lCount, which marks "not found". A match at
        ' index 0 goes to Lng2Hex(0), which returns Nothing rather than "".
        If c = lCount Then
            DRSGetTanniCode = ""
        Else
            DRSGetTanniCode = Lng2Hex(c)
            objCom = Nothing
        End If


    End Function
    Public Function Hex2Lng(ByVal strHex As String) As Integer

        ' The first two characters are replaced with "&H", so Val reads the rest as hex: "0x1a"
        ' becomes 26.
        strHex = "&H" & Mid(strHex, 3)
        Hex2Lng = Val(strHex)
    End Function

    Public Function Lng2Hex(ByVal lDec As Integer) As String
        ' Zero gives Nothing; any other value gives lowercase hex without a prefix, for example 26
        ' gives "1a".
        If lDec = 0 Then
            Lng2Hex = Nothing
        ElseIf lDec < 16 Then
            Lng2Hex = LCase(Hex(lDec))
        Else
            Lng2Hex = LCase(Hex(lDec))
        End If
    End Function


End Module
