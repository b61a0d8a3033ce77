' Turns record lines into their written form and prints them to file number 1, which must already
' be open. Each line goes through exchange_quote, which widens text between single quotes. When
' the line starts with the record type held in rcdstr, it also widens name columns and runs that
' type's check (Check_RE, Check_HORO, Check_KO, Check_TO, Check_CO, Check_SY or Check_IR_YK), then
' counts fields with Check_FieldNum. The checks locate fields by comma position through
' CommaInstr, log problems with MakeErrorLogTbl under numeric codes and splice the repaired text
' back in. rcdstr, furigana, G_MiddlePointAsGaiji and G_semonth are shared state that must be set
' before each line is written.
Imports ADODB
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Text

Module CsvWriter

    Public Const OUTPUTFILENAME As String = "RECEIPTC.UKE"

    Public Const OUTPUTFILENAME_DPC As String = "RECEIPTD.UKE"

    Public Const OUTPUTFILENAME_YAMANASHI_KOKUHO As String = "JUDOC8.CSV"
    Public Const OUTPUTFILENAME_YAMANASHI_SHAHO As String = "JUDOC7.CSV"

    Public Const OUTPUTFILENAME_ROUSAI As String = "RREC" '山形労災のみ　RECで標準版拡張子　TXT

    Public Const OUTPUTFILENAME_ROUSAI_AFTER As String = "AREC" '平成27年度から追加更新パターンが追加

    Public Const OUTPUTFILENAME_ROUSAI_EX As String = ".UKE" '山形労災のみ　RECで標準版拡張子　TXT

    ''' <summary>
    ''' Read by Check_FieldNum, where the value 3 selects a different threshold for the expected RE
    ''' field count.
    ''' </summary>
    Public G_KokuhoShaho As Integer


    ''' <summary>
    ''' Picks the output name by code: 8 gives JUDOC8.CSV, 7 gives JUDOC7.CSV, and any other value,
    ''' including 0, falls back to RECEIPTC.UKE.
    ''' </summary>
    Public Function GetOutputFileName(kokuhoshaho As Integer) As String
        If kokuhoshaho = 8 Then
            Return OUTPUTFILENAME_YAMANASHI_KOKUHO
        Else
            If kokuhoshaho = 7 Then
                Return OUTPUTFILENAME_YAMANASHI_SHAHO
            Else
                Return OUTPUTFILENAME
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs the line through exchange_quote, so the record checks and error logging happen as a
    ''' side effect, then prints the result as one line to file number 1; nothing is returned.
    ''' </summary>
    Public Function WriteToCsv(s As String) As Object

        ' csvに書き込む文字列を引用符チェック
        s = exchange_quote(s)

        '  csvに書き込み
        PrintLine(1, s)
    End Function

    ''' <summary>
    ''' Same output path as WriteToCsv, but only swaps each ’ for a wide double quote, so no
    ''' widening, gaiji check or record check runs.
    ''' </summary>
    Public Function OverWriteToCsv(s As String) As Object
        ' csvに書き込む文字列を引用符チェック
        s = exchange_wide_quote(s)
        '  csvに書き込み
        PrintLine(1, s)
    End Function

    ''' <summary>
    ''' Membership test against a fixed list of the full-width space, the long-vowel mark and large
    ''' katakana; small kana such as ャ are not in the list, so RemoveKanji enlarges them first.
    ''' </summary>
    Private Function IsFullwidthKatakana(ByVal c As Char) As Boolean
        'カタカナのリスト
        Dim katakana As String = _
            "　ーアイウエオカキクケコガギグゲゴサシスセソザジズゼゾタチツテトダヂヅデドナニヌネノハヒフヘホバビブベボパピプペポマミムメモヤユヨラリルレロワヲンヴ"
        '全角カタカナかどうか調べる
        Return (katakana.IndexOf(c) <> -1)
    End Function

    ''' <summary>
    ''' Keeps only characters accepted by IsFullwidthKatakana, after turning small kana into large
    ''' ones so they survive; for example "キャット漢" becomes "キヤツト". Because str is ByRef, the caller's
    ''' variable is overwritten as well.
    ''' </summary>
    Private Function RemoveKanji(ByRef str As String) As String
        Dim result As New System.Text.StringBuilder
        str = str.Replace("ャ", "ヤ").Replace("ュ", "ユ").Replace("ョ", "ヨ") _
                               .Replace("ッ", "ツ").Replace("ァ", "ア").Replace("ィ", "イ") _
                               .Replace("ゥ", "ウ").Replace("ェ", "エ").Replace("ォ", "オ")
        Dim i As Integer
        For i = 0 To str.Length - 1
            '全角カタカナかどうか調べる
            If IsFullwidthKatakana(str.Chars(i)) Then
                result.Append(str.Chars(i))
            End If
        Next
        str = result.ToString()
        Return str
    End Function


    Public Function IsAllHankaku(ByVal str As String) As Boolean

        ' Every Shift-JIS character takes one or two bytes, so the byte count equals the character
        ' count only when all characters are single-byte: "ｱｲ" gives 2 and 2, "アイ" gives 2 and 4.
        ' An empty string counts as all single-byte.
        If str.Length = Encoding.GetEncoding("Shift-JIS").GetByteCount(str) Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Splits on single quotes, so the odd-numbered pieces are the quoted text. For example,
    ''' "RE,1,'abc',x" gives the pieces "RE,1,", "abc" and ",x". The middle piece becomes "ａｂｃ", and
    ''' rejoining without separators yields "RE,1,ａｂｃ,x", dropping the quote marks themselves.
    ''' </summary>
    Public Function exchange_quote(output As String) As String
        Dim splits As String()
        Dim flag As Boolean
        Dim columns As String()
        Dim i, count, columnNum As Integer
        Dim wideBlank = Microsoft.VisualBasic.StrConv(Space(1), VbStrConv.Wide)
        Dim check As Boolean
        check = False
        ' check is set when the line does not begin with rcdstr; such lines get only the
        ' quoted-text widening and return before any column or record check.
        If Not output.StartsWith(rcdstr) Then check = True
        'レコード単位の検証
        '''''''''''''''''''''''''
        '文字列をその他文字列(変換対象文字列)に分割
        splits = output.Split("'"c)
        'その他文字列(変換対象文字列)を検証後全角変換
        For i = 0 To splits.Length - 1
            If i Mod 2 <> 0 Then
                flag = False
                ' For RE records the first quoted piece stays single-byte when G_RE_PnameHankaku
                ' is 1 and the piece has no double-byte character.
                If rcdstr = "RE" And i = 1 AndAlso (G_RE_PnameHankaku = 1 And IsAllHankaku(splits(i))) Then
                    flag = True
                End If
                If flag = False Then
                    splits(i) = StrConv(splits(i), VbStrConv.Wide)
                End If
                ' Gaiji in quoted text is logged with code 2 and replaced by a wide space, except
                ' for RE, HO and RO, whose own checks deal with gaiji later.
                If Not (rcdstr = "RE" Or rcdstr = "HO" Or rcdstr = "RO") AndAlso Not Check_Gaiji(splits(i)) = "" Then
                    count = MakeErrorLogTbl(splits(i), Check_Gaiji(splits(i)), 2)
                    '外字削除
                    splits(i) = Delete_Gaiji(splits(i), WideBlank)
                End If
            End If
        Next
        '全角変換後の文字列をその他文字列(変換対象文字列)と結合(再構成)
        output = Join(splits, "")
        If check Then Return output
        '明細用txtレコード単位文字列をフィールドに分割
        '''''''''''''''''''''''''''''''''''''''''''''''''
        columns = output.Split(","c)

        ''''''''''''''''''''''''''''''
        '1行単位の検証
        ''''''''''''''''''''''''''''''
        For i = 0 To columns.Length - 1
            ' columnNum is 1-based and counts the record type as field 1, so columnNum 9 is
            ' columns(8).
            columnNum = i + 1
            '氏名関連の全角変換処理
            If (rcdstr = "SI" And (columnNum = 9 Or columnNum = 11 Or columnNum = 13)) _
                    Or (rcdstr = "IY" And (columnNum = 9 Or columnNum = 11 Or columnNum = 13)) _
                    Or (rcdstr = "TO" And (columnNum = 13 Or columnNum = 15 Or columnNum = 17)) _
                    Or (rcdstr = "RI" And (columnNum = 9 Or columnNum = 11 Or columnNum = 13)) _
                    Or (rcdstr = "RR" And (columnNum = 13 Or columnNum = 14 Or columnNum = 15 Or columnNum = 16)) _
                    Or (rcdstr = "RS" And (columnNum = 8 Or columnNum = 9)) _
                    Or (rcdstr = "AR" And (columnNum = 13 Or columnNum = 14 Or columnNum = 15 Or columnNum = 16)) _
                    Or (rcdstr = "AS" And (columnNum = 8 Or columnNum = 9)) Then
                ' These name columns are widened even when they were not quoted, so single-byte
                ' names still come out double-byte.
                columns(i) = StrConv(columns(i), VbStrConv.Wide)
            End If
            ''''''''''''''''''''''''''
            '外字、漢字を削除する場合の処理
            ''''''''''''''''''''''''''
            If columns(0) = "RR" And columnNum = 13 Then
                ' Column 13 of RR lines is reduced to large full-width katakana and spaces;
                ' widening above has already made any single-byte kana double-byte, so they are
                ' kept.
                columns(i) = RemoveKanji(columns(i))
            End If
        Next
        '分割した文字列列を結合して明細用txtレコード単位文字列を再構成する
        '''''''''''''''''''''''''''''''''''''
        output = Join(columns, ",")


        If Not check Then
            '（別表）レコード種類 別表(診療報酬請求一覧表)"IR"" 別表(過誤連絡書)"YK
            '”の時レコードを１４８バイト以内に調整
            If rcdstr = "IR" Or rcdstr = "YK" Then
                output = Check_IR_YK(output)
            End If

            '（別紙１）レコード種類 RE :実データの時
            If rcdstr = "RE" Then
                output = Check_RE(output)
            End If

            '（別紙２）レコード種類 HO :給付率集計
            '（別紙３）レコード種類 RO :金額集計
            If rcdstr = "HO" Or rcdstr = "RO" Then
                output = Check_HORO(output)
            End If

            '（別紙４）レコード種類 KO:公費.２
            If rcdstr = "KO" Then
                output = Check_KO(output)
            End If

            '（別紙５）レコード種類 TO
            If rcdstr = "TO" Then
                output = Check_TO(output)
            End If

            '（別紙６）レコード種類 CO:期間内物品
            If rcdstr = "CO" Then
                output = Check_CO(output)
            End If

            '（別紙７）レコード種類 SY:傷病名
            If rcdstr = "SY" Then
                output = Check_SY(output)
            End If

            ''フィールド数の検証
            Check_FieldNum(rcdstr, output)

        End If
        Return output.ToString

    End Function

    ''' <summary>
    ''' Scans by position; each replacement swaps one character for one, so the length read once by
    ''' the For stays valid. For example, "O’K" becomes "O＂K".
    ''' </summary>
    Public Function exchange_wide_quote(output As String) As String

        Dim i As Integer
        Dim strWideQuote As String
        strWideQuote = Microsoft.VisualBasic.StrConv("""", VbStrConv.Wide)
        For i = 1 To Len(output)
            If Mid(output, i, 1) = "’" Then
                output = Left(output, i - 1) & strWideQuote & Right(output, Len(output) - i)
            End If
        Next
        exchange_wide_quote = output
    End Function

    ''' <summary>
    ''' Returns, in order, the characters whose code falls outside the accepted ranges. An empty
    ''' result means none were found; a non-empty one is passed to MakeErrorLogTbl as the offending
    ''' text.
    ''' </summary>
    Public Function Check_Gaiji(widestr As String) As String
        Dim dst As String
        Dim i As Integer
        Dim a As String
        Dim b As String
        Dim WideBlank As String
        Dim rangechk(6) As String
        WideBlank = Microsoft.VisualBasic.StrConv(Space(1), VbStrConv.Wide)
        ' Bounds are hexadecimal strings from Hex(Asc(...)), so Select Case orders them as text,
        ' not as numbers. The three ranges run from the full-width space up to a fixed code, and
        ' across two kanji spans bounded by the characters shown.
        rangechk(1) = Hex(Asc("　"))
        rangechk(2) = "FFFF84FC"
        rangechk(3) = Hex(Asc("亜"))
        rangechk(4) = Hex(Asc("滌"))
        rangechk(5) = Hex(Asc("漾"))
        rangechk(6) = Hex(Asc("瑤"))

        dst = ""
        For i = 1 To Len(widestr)
            a = Mid(widestr, i, 1)
            b = Hex(Asc(Mid(widestr, i, 1)))
            Select Case b
                Case rangechk(1) To rangechk(2)
                Case rangechk(3) To rangechk(4)
                Case rangechk(5) To rangechk(6)
                Case Else
                    dst = dst & a
            End Select

        Next i

        Check_Gaiji = dst
    End Function

    ''' <summary>
    ''' Rebuilds the string, keeping in-range characters. Each out-of-range character is kept when
    ''' G_MiddlePointAsGaiji is 1; otherwise it is replaced by ReplaceStr, which by default removes
    ''' it. Callers pass a wide space to keep the length, or "" to close the gap.
    ''' </summary>
    Public Function Delete_Gaiji(widestr As String, Optional ReplaceStr As String = "") As String
        Dim dst As String
        Dim i As Integer
        Dim a As String
        Dim b As String
        Dim c As String
        Dim d As String
        Dim WideBlank As String
        Dim rangechk(6) As String
        WideBlank = Microsoft.VisualBasic.StrConv(Space(1), VbStrConv.Wide)
        rangechk(1) = Hex(Asc("　"))
        rangechk(2) = "FFFF84FC"
        rangechk(3) = Hex(Asc("亜"))
        rangechk(4) = Hex(Asc("滌"))
        rangechk(5) = Hex(Asc("漾"))
        rangechk(6) = Hex(Asc("瑤"))
        a = ""
        For i = 1 To Len(widestr)
            b = Mid(widestr, i, 1)
            c = Hex(Asc(Mid(widestr, i, 1)))
            Select Case c
                Case rangechk(1) To rangechk(2)
                    a = a & b
                Case rangechk(3) To rangechk(4)
                    a = a & b
                Case rangechk(5) To rangechk(6)
                    a = a & b
                Case Else
                    If G_MiddlePointAsGaiji = 1 Then
                        a = a & b
                    Else
                        a = a & ReplaceStr
                    End If
            End Select

        Next i
        dst = a
        Delete_Gaiji = dst
    End Function

    ''' <summary>
    ''' Set to 1 to make Check_RE treat a "・" in a name as gaiji; the same flag makes Delete_Gaiji
    ''' keep out-of-range characters instead of replacing them.
    ''' </summary>
    Public G_MiddlePointAsGaiji As Integer
    ''' <summary>
    ''' Compared numerically in Check_FieldNum; while it is empty, RE lines are expected to have 36
    ''' fields.
    ''' </summary>
    Public G_semonth As String = ""

    ''' <summary>
    ''' Works on the name in the fifth field, between the 4th and 5th commas. A name with gaiji is
    ''' replaced by the wide furigana when one exists (code 6), or has its gaiji blanked (code 7). A
    ''' name whose normalised form exceeds 40 bytes is also replaced by the furigana (code 14). The
    ''' result is then normalised by Make_Krankestr and cut if still over 40 bytes.
    ''' </summary>
    Public Function Check_RE(str As String) As String
        Dim Kanjistr As String
        Dim Gaijistr As String
        Dim Krankestr As String
        Dim flag As Integer
        Dim dst As String
        Dim startpos As Integer
        Dim endpos As Integer
        Dim result As Integer
        Dim WideBlank As String
        WideBlank = Microsoft.VisualBasic.StrConv(Space(1), VbStrConv.Wide)

        '氏名チェック
        '氏名のあるフィールド開始・終了位置を取得する
        startpos = CommaInstr(4, str)
        ' Example: for "RE,1,2,3,NAME,x" the 4th comma is at 9 and the 5th at 14, so Mid takes 4
        ' characters from position 10, giving "NAME".
        endpos = CommaInstr(5, str)
        '氏名のあるフィールド内容を取得
        Kanjistr = Mid(str, startpos + 1, endpos - startpos - 1)
        flag = 0
        ' The flag from this first call is discarded; the call only supplies the normalised form
        ' whose length is tested below.
        Krankestr = Make_Krankestr(Kanjistr, flag)

        '外字チェック

        If Not IsAllHankaku(Kanjistr) Then
            Gaijistr = Check_Gaiji(Kanjistr)
        End If

        '氏名に中黒があれば外字とみなす
        If G_MiddlePointAsGaiji = 1 And InStr(Kanjistr, "・") <> 0 Then
            Gaijistr = "・"
        End If
        ' When the name is all single-byte and the middle-point rule does not apply, Gaijistr is
        ' never assigned and stays Nothing, which VB compares equal to "", so the length branch
        ' runs.
        If Gaijistr <> "" Then
            If furigana <> "" Then
                result = MakeErrorLogTbl(Kanjistr, Gaijistr, 6)
                ' furigana is shared state; widening it here writes back into that shared value.
                furigana = StrConv(furigana, VbStrConv.Wide)
                Kanjistr = furigana
            Else
                result = MakeErrorLogTbl(Kanjistr, Gaijistr, 7)
                'ふりがなないので外字を削除する
                Kanjistr = Delete_Gaiji(Kanjistr, WideBlank)
            End If

        Else
            If Encoding.GetEncoding("Shift-JIS").GetByteCount(Krankestr) > 40 Then
                result = MakeErrorLogTbl(Kanjistr, "", 14)
                furigana = StrConv(furigana, VbStrConv.Wide)
                Kanjistr = furigana
            End If

        End If

        ' flag must be reset because Make_Krankestr writes it only when it finds no wide space (1)
        ' or a double wide space (2).
        flag = 0
        Krankestr = Make_Krankestr(Kanjistr, flag)
        If flag = 1 Then
            'エラー4
            result = MakeErrorLogTbl(Kanjistr, "", 4)
        End If
        If flag = 2 Then
            'エラー5
            result = MakeErrorLogTbl(Kanjistr, "", 5)
        End If

        Kanjistr = Krankestr
        'この時点で40バイト超があればエラー（エラー出力だけして処理はする）
        If Encoding.GetEncoding("Shift-JIS").GetByteCount(Kanjistr) > 40 Then
            result = MakeErrorLogTbl(Kanjistr, "", 15)
            ' In Shift-JIS a full-width character takes 2 bytes, so 20 characters of an all
            ' full-width name make 40 bytes; a name with single-byte characters ends up shorter.
            Kanjistr = Left(Kanjistr, 20)
        End If

        ' Left keeps everything up to and including the 4th comma, and Right keeps from the 5th
        ' comma on, so only the name changes even when its length did.
        str = Left(str, startpos) & Kanjistr & Right(str, Len(str) - endpos + 1)

        '生年月日処理
        startpos = CommaInstr(7, str)
        endpos = CommaInstr(8, str)
        Kanjistr = Mid(str, startpos + 1, endpos - startpos - 1)
        str = Left(str, startpos) & Kanjistr & Right(str, Len(str) - endpos + 1)

        Check_RE = str
    End Function

    ''' <summary>
    ''' Checks fields 2 to 4 in turn, recomputing the comma positions after each splice because
    ''' removing a space shifts the later commas.
    ''' </summary>
    Public Function Check_HORO(str As String) As String
        '（別紙２）レコード種類 HO :給付率集計
        '（別紙３）レコード種類 RO :金額集計
        '挿入時エラーに応じた処理（全角スペース削除等）
        'チェック用変数格納場所の定義
        Dim SK As String '集計対象氏名.2
        Dim dst As String '文字列置き換え用
        Dim startpos As Integer '処理対象開始位置
        Dim endpos As Integer '処理対象終了位置
        Dim LenSP As Integer '全角スペースチェック用
        Dim result As Integer '戻り値用
        Dim WideBlank As String
        WideBlank = Microsoft.VisualBasic.StrConv(Space(1), VbStrConv.Wide)
        startpos = CommaInstr(1, str)
        endpos = CommaInstr(2, str)
        ' Field 2 is flagged (code 8) when it is eight spaces, the dummy insurer text or empty; it
        ' is only logged, then spliced back unchanged.
        SK = Mid(str, startpos + 1, endpos - startpos - 1)
        'ダミー保険チェック
        If SK = Space(8) Or SK = "ダミー保険" Or SK = "" Then
            'エラー8
            result = MakeErrorLogTbl(SK, "", 8)
        End If
        str = Left(str, startpos) & SK & Right(str, Len(str) - endpos + 1)

        startpos = CommaInstr(2, str)
        endpos = CommaInstr(3, str)
        SK = Mid(str, startpos + 1, endpos - startpos - 1)
        LenSP = InStr(SK, WideBlank)
        If LenSP <> 0 Then
            'エラー1
            result = MakeErrorLogTbl(SK, "", 1)
            SK = Left(SK, LenSP - 1) & Right(SK, Len(SK) - LenSP)
        End If
        '外字を含んでいないかをチェックする
        If Check_Gaiji(SK) <> "" Then
            'エラー3
            result = MakeErrorLogTbl(SK, Check_Gaiji(SK), 3)
            '外字削除
            SK = Delete_Gaiji(SK, "")
        End If

        str = Left(str, startpos) & SK & Right(str, Len(str) - endpos + 1)

        startpos = CommaInstr(3, str)
        endpos = CommaInstr(4, str)
        SK = Mid(str, startpos + 1, endpos - startpos - 1)
        LenSP = InStr(SK, WideBlank)
        If LenSP <> 0 Then
            'エラー1
            result = MakeErrorLogTbl(SK, "", 1)
            SK = Left(SK, LenSP - 1) & Right(SK, Len(SK) - LenSP)
        End If

        ' In field 4 gaiji are logged with code 3 but, unlike field 3, not removed.
        If Check_Gaiji(SK) <> "" Then
            'エラー3
            result = MakeErrorLogTbl(SK, Check_Gaiji(SK), 3)
        End If

        str = Left(str, startpos) & SK & Right(str, Len(str) - endpos + 1)

        'エラーチェック：給付率総数チェック
        SK = ch_YCsplit(str, 6)
        ' SK is a String compared with 0, so VB converts it to a number; a zero value logs code 19
        ' with no text.
        If SK = 0 Then

            'エラー19
            result = MakeErrorLogTbl("", "", 19)
        End If
        Check_HORO = str
    End Function

    ''' <summary>
    ''' Only field 2 is checked, with the same dummy-insurer rule as Check_HORO, and the line comes
    ''' back unchanged.
    ''' </summary>
    Public Function Check_KO(str As String) As String
        '（別紙４）レコード種類 KO:公費.２

        'チェック用変数格納場所の定義
        Dim SK As String '集計対象氏名.2
        Dim Gaijistr As String '抽出外字格納
        Dim dst As String '文字列置き換え用
        Dim startpos As Integer '処理対象開始位置
        Dim endpos As Integer '処理対象終了位置
        Dim LenSP As Integer '全角スペースチェック用
        Dim result As Integer '戻り値用

        startpos = CommaInstr(1, str)
        endpos = CommaInstr(2, str)
        SK = Mid(str, startpos + 1, endpos - startpos - 1)
        'ダミー保険チェック
        If SK = Space(8) Or SK = "ダミー保険" Or SK = "" Then
            'エラー8
            result = MakeErrorLogTbl(SK, "", 8)
        End If
        str = Left(str, startpos) & SK & Right(str, Len(str) - endpos + 1)

        Check_KO = str

    End Function

    ''' <summary>
    ''' Walks the string comma by comma, adding each InStr offset to a running position, so it
    ''' returns the 1-based position of the nth comma. n = 0 gives 0, which lets field 1 be read as
    ''' the text between CommaInstr(0) and CommaInstr(1). With fewer than n commas, InStr gives 0
    ''' and the result stays at the last comma found, so callers rely on the field being present.
    ''' </summary>
    Public Function CommaInstr(n As Integer, str As String) As Integer
        'strの中からN番目のコンマの位置を返す
        'Nは0スタート
        Dim i As Integer
        Dim r As Integer
        Dim a As Integer
        i = 0
        r = 0
        Do Until i = n
            a = InStr(str, ",")
            r = r + a
            str = Right(str, Len(str) - a)
            i = i + 1
        Loop

        CommaInstr = r

    End Function

    ''' <summary>
    ''' Takes field 5 through ch_YCsplit and its length through ch_YClen, with i passed in as 1. If
    ''' i differs from 1 after the call, code 9 is logged. A length over 76 logs code 11 and cuts
    ''' the whole line inside that field.
    ''' </summary>
    Public Function Check_CO(str As String) As String
        'チェック用変数格納場所の定義
        Dim CO As String '期間内物品
        Dim gt As String '処理後文字列格納場所
        Dim dst As String '文字列置き換え用
        Dim startpos As Integer '処理対象開始位置
        Dim endpos As Integer '処理対象終了位置
        Dim LenSP As Integer '全角スペースチェック用
        Dim result As Integer '戻り値用
        Dim slen As Integer '文字列長さ用
        '期間内物品 1.エラーログ作成
        '項目検査①　項目数
        Dim i As Integer = 1
        CO = ch_YCsplit(str, 5)
        Dim num As Integer
        Dim cnt As Integer
        num = ch_YClen(CO, i)

        If CO <> "" And i <> 1 Then
            cnt = MakeErrorLogTbl(CO, "", 9)
        End If

        '項目検査②　文字数
        If CO <> "" And num > 76 Then
            cnt = MakeErrorLogTbl(CO, "", 11)
            startpos = InStr(str, CO)
            ' startpos is where the field text first appears in the line, so Left(str, startpos +
            ' 37) keeps the field's first 38 characters and drops everything after it, later
            ' fields included.
            gt = Left(str, startpos + 37)

        Else
            gt = str

        End If
        '処理対象行返し
        Check_CO = gt
    End Function

    ''' <summary>
    ''' If field 10, as measured by ch_YClen, is over 40, code 10 is logged and that field is cut to
    ''' 20 characters.
    ''' </summary>
    Public Function Check_TO(str As String) As String


        '2.　エラーログを作成する
        Dim TODATE As String
        Dim gt As String '処理後文字列格納場所
        Dim i As Integer = 1
        Dim startpos As Integer '処理対象開始位置
        Dim endpos As Integer '処理対象終了位置
        Dim LenSP As Integer '全角スペースチェック用
        Dim result As Integer '戻り値用
        Dim slen As Integer
        TODATE = ch_YCsplit(str, 10)

        slen = ch_YClen(TODATE, i)
        If TODATE <> "" And slen > 40 Then
            result = MakeErrorLogTbl(TODATE, "", 10)
            startpos = CommaInstr(9, str)
            ' endpos is one before the 10th comma, so Right(str, Len - endpos) keeps that comma
            ' and every later field. For example, with the 9th comma at 50 and the 10th at 95,
            ' characters 51 to 94 are replaced by the first 20 of TODATE.
            endpos = CommaInstr(10, str) - 1
            ' Only this field is cut to its first 20 characters; the fields after it are kept.
            gt = Left(str, startpos) & Left(TODATE, 20) & Right(str, Len(str) - endpos)
        Else
            gt = str

        End If
        '処理対象行返し
        Check_TO = gt

    End Function

    ''' <summary>
    ''' Applies the same length rule as Check_TO to the field between the 5th and 6th commas,
    ''' logging code 12.
    ''' </summary>
    Public Function Check_SY(str As String) As String
        'レコード説明：（別紙７）レコード種類 SY:傷病名
        '6件目	傷病名名称　（傷病名称）	○	40
        '・	エラーログに記載
        'チェック用変数格納場所の定義
        '傷病名名称　（傷病名称）
        '1.ｴﾗｰﾛｸﾞ作成
        Dim SYOBYOMEI As String '傷病名名称　（傷病名称）
        Dim startpos As Integer '処理対象開始位置
        Dim endpos As Integer '処理対象終了位置
        Dim result As Integer '戻り値用
        Dim i As Integer = 1
        Dim slen As Integer
        SYOBYOMEI = ch_YCsplit(str, 6)

        slen = ch_YClen(SYOBYOMEI, i)
        If SYOBYOMEI <> "" And slen > 40 Then
            result = MakeErrorLogTbl(SYOBYOMEI, "", 12)

            startpos = CommaInstr(5, str)
            endpos = CommaInstr(6, str) - 1
            Check_SY = Left(str, startpos) & Left(SYOBYOMEI, 20) & Right(str, Len(str) - endpos)

        Else
            Check_SY = str
        End If

    End Function

    ''' <summary>
    ''' Applies the same rule to the field between the 6th and 7th commas, logging code 13; IR and
    ''' YK lines share it.
    ''' </summary>
    Public Function Check_IR_YK(str As String) As String
        '別表：レコード種類 別表(診療報酬請求一覧表)"IR"" 別表(過誤連絡書)"YK

        Dim riyou As String '料率適用事由
        Dim startpos As Integer '処理対象開始位置
        Dim endpos As Integer '処理対象終了位置
        Dim result As Integer '戻り値用
        Dim slen As Integer, i As Integer = 1
        riyou = ch_YCsplit(str, 7)

        slen = ch_YClen(riyou, i)
        If riyou <> "" And slen > 40 Then
            result = MakeErrorLogTbl(riyou, "", 13)

            startpos = CommaInstr(6, str)
            endpos = CommaInstr(7, str) - 1

            Check_IR_YK = Left(str, startpos) & Left(riyou, 20) & Right(str, Len(str) - endpos)

        Else
            Check_IR_YK = str
        End If

    End Function

    ''' <summary>
    ''' Returns the name unchanged with flag 1 when it has no wide space. At the first pair of
    ''' adjacent wide spaces it sets flag 2 and rebuilds the name. The new name is the part obtained
    ''' through ImportFromDB.CutString and TrimChar, then one wide space, then the text left after
    ''' its leading wide spaces are trimmed. A name with only single wide spaces is returned as is
    ''' and flag is left untouched, so callers must reset it.
    ''' </summary>
    Public Function Make_Krankestr(krankestr As String, ByRef flag As Integer) As String
        '引数krankestrを変換して返す
        '「　」が連続する場合は分割
        '「　」が無い場合はそのまま返す
        Dim i As Integer
        Dim wkstr As String
        Dim a As String
        Dim S As String
        Dim Spacestr As String
        Spacestr = Microsoft.VisualBasic.StrConv(Space(1), VbStrConv.Wide)
        If InStr(krankestr, Spacestr) = 0 Then
            'Spaceがない場合
            flag = 1
            Make_Krankestr = krankestr
        Else
            'Spaceがある場合
            'Spaceが２つ以上続く場合は分割して、余分なSpaceは削除する

            For i = 1 To Len(krankestr) - 1
                ' Exit For after the first pair means only one double-space run is handled per
                ' call.
                If Mid(krankestr, i, 1) = Spacestr And Mid(krankestr, i + 1, 1) = Spacestr Then
                    flag = 2
                    wkstr = ImportFromDB.CutString(krankestr, Spacestr)
                    wkstr = ImportFromDB.TrimChar(wkstr, Spacestr)
                    Do Until Left(krankestr, 1) <> Spacestr
                        krankestr = ImportFromDB.TrimChar(krankestr, Spacestr)
                    Loop
                    krankestr = wkstr & Spacestr & krankestr
                    Exit For
                End If

            Next i

            Make_Krankestr = krankestr

        End If

    End Function

    ''' <summary>
    ''' Counts fields as comma-split pieces, so a trailing comma adds an empty field: "CO,a,b,c,"
    ''' counts 5. A count that differs from the fixed number for the record type logs code 18 with
    ''' the count and the type; types not listed, such as RR, are not checked.
    ''' </summary>
    Public Function Check_FieldNum(ByRef record As String, ByRef str As String) As Object

        'str内で","の区切りを数える

        Dim comma As Char
        Dim num As Integer
        comma = ","
        Dim spstr() As String
        spstr = str.Split(CChar(comma))
        num = spstr.Length

        Select Case record
            Case "RE"
                '平成26年4月支払い分から保険者番号が入る
                If Not G_semonth = "" AndAlso ((G_KokuhoShaho <> 3 And G_semonth >= 43005) Or (G_KokuhoShaho = 3 And G_semonth >= 43006)) Then
                    If Not num = 38 Then
                        MakeErrorLogTbl(num.ToString, record, 18)
                    End If
                Else
                    If Not num = 36 Then
                        MakeErrorLogTbl(num.ToString, record, 18)
                    End If

                End If
            Case "HO"
                If Not num = 15 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "SI"
                If Not num = 44 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "CO"
                If Not num = 5 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "IR"
                If Not num = 10 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "KO"
                If Not num = 12 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "KH"
                If Not num = 2 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "SY"
                If Not num = 8 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "IY"
                If Not num = 44 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "TO"
                If Not num = 48 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "NI"
                If Not num = 32 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "SJ"
                If Not num = 3 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "TI"
                If Not num = 10 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "TR"
                If Not num = 18 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
            Case "TS"
                If Not num = 5 Then
                    MakeErrorLogTbl(num.ToString, record, 18)
                End If
        End Select


    End Function

End Module
