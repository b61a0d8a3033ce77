' Adds explanation rows to the InterpretFieldMeaning table of an Access database when the command
' button is clicked. The handler loads the existing table through an OleDbDataAdapter. It then
' generates one new row for every combination of field number 5, 6 or 7, record type SI, IY or TO,
' and 24 treatment codes, which makes 216 rows. Each row gets a description built from the record
' type, the treatment name and the field meaning, plus a unit string chosen by field and
' treatment. A command builder then writes all the added rows back in one Update call.
Imports System.Data
Imports System.Data.OleDb

Public Class GetInterpretFieldMeaning
    Private Sub GetInterpretFieldMeaning_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    'コマンドボタン押された時の処理
    Private Sub コマンド0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コマンド0.Click
        '点数算定する　または連結を元に点数集計する　の時呼ばれる

        Dim strSQL As String '型
        Dim strConn As String '型
        Dim SelectCommand As String 'SQLのSelect命令

        '===========================================
        '説明テーブルの項目を足してあげる
        '===========================================
        SelectCommand = "SELECT * FROM InterpretFieldMeaning"
        ' Despite its name, this holds the Jet connection string passed to the adapter, and the
        ' database path is fixed.
        strSQL = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                 "Data Source=\drs\win3\recdn2kh.mdb"

        'SQLは聞いた事が来た意味不明
        Using da As New OleDbDataAdapter(SelectCommand, strSQL)

            'インスタンス作成 Dim 変数名 as new クラス名(引数)
            'SELECT命令を実行をする オブジェクト名.Fill(データセット, テーブル名)
            'SQL文に一致するレコードすべてをデータセットdsに代入

            'テーブルを手にいれる必要あり
            Dim dt As DataTable
            Dim dr As DataRow
            Dim col As DataColumnCollection

            Dim ds As New DataSet
            Dim i As Integer

            'データセットにテーブルがある
            'データセットに目的のテーブルとカラムのデータをとってくる
            'レコードすべてとってくる
            da.Fill(ds, "InterpretFieldMeaning")

            'テーブル名を指定して一個を得ておく
            dt = ds.Tables(0)

            'カラムプロパティの取得
            col = dt.Columns

            'レコードのデータ持ってきたい
            Dim rows As DataRowCollection = dt.Rows

            Dim strType As String
            Dim val As Integer

            Dim sickTypeStr As String
            Dim str As String
            Dim csv As String

            Dim j As Integer
            Dim k As Integer

            '追加するデータは当然型がある
            '・診療識別
            '・診療識別名（診療行為名をとってくる）
            '・フィールド番号
            '・説明（診療行為名＋検索するフィールド名データ数に適切なもの）
            '・単位文字列（数量なら「本」とか「枚」とか）

            For k = 5 To 7 '（数量or点数or回数）
                ' Reset for each field number, so every k walks through SI, IY and TO in turn.
                Dim strSI As String = "SI"

                For i = 1 To 3 '（SI or IY or TO）
                    ' Each record type restarts at code 11 with its matching name, and the string
                    ' converts to the Integer 11.
                    val = "11"
                    sickTypeStr = "初診"

                    ' csv holds the field-meaning text used in the description, chosen by k.
                    If k = 5 Then _
                        csv = "数量"
                    If k = 6 Then _
                        csv = "点数"
                    If k = 7 Then _
                        csv = "回数"

                    If strSI = "SI" Then _
                        strType = "診療行為"
                    If strSI = "IY" Then _
                        strType = "医薬品"
                    If strSI = "TO" Then _
                        strType = "特定器材"

                    ' The 24 passes cover exactly the 24 codes from 11 to 97, so the last row of
                    ' each pass uses 97.
                    For j = 1 To 24 STEP 1
                        '対象レコード取得
                        dr = dt.NewRow()

                        dr("レコード識別情報") = strSI '診療識別のセットの仕方
                        dr("診療識別") = val '診療識別名称のセットの仕方
                        '説明
                        'レコードの場所をとってくる（SI:,1)

                        dr("説明") = strType & "レコードの" & sickTypeStr & "の" & csv
                        ' The field number is k itself, so it is 5, 6 or 7.
                        dr("フィールド番号") = k

                        ' For quantity rows, only injection, imaging, drug and 処置 rows get a unit.
                        ' Every other treatment leaves the column unset.
                        If k = 5 Then '（数量）
                            If sickTypeStr = "注射（皮下筋肉内）" Or sickTypeStr = "注射（静脈内）" Or sickTypeStr = "注射（その他）" Then
                                dr("単位文字列") = "本"
                            End If

                            If sickTypeStr = "画像診断" Then
                                dr("単位文字列") = "枚"
                            End If

                            If sickTypeStr = "投薬（内服）" Or sickTypeStr = "投薬（屯服）" Or sickTypeStr = "投薬（外用）" Or sickTypeStr = "投薬（調剤）" Or sickTypeStr = "投薬（処方）" Or sickTypeStr = "投薬（麻毒）" Or sickTypeStr = "投薬（調基）" Or sickTypeStr = "投薬（その他）" Or sickTypeStr = "処置" Then
                                dr("単位文字列") = "(薬剤名称より取得)"
                            End If
                        End If

                        If k = 6 Then '（点数）
                            dr("単位文字列") = "点"
                        End If

                        ' Count rows default to 回, but drug and 処置 rows are overwritten with 日分.
                        If k = 7 Then '（回数）
                            dr("単位文字列") = "回"
                            If sickTypeStr = "投薬（内服）" Or sickTypeStr = "投薬（屯服）" Or sickTypeStr = "投薬（外用）" Or sickTypeStr = "投薬（調剤）" Or sickTypeStr = "投薬（処方）" Or sickTypeStr = "投薬（麻毒）" Or sickTypeStr = "投薬（調基）" Or sickTypeStr = "投薬（その他）" Or sickTypeStr = "処置" Then
                                dr("単位文字列") = "日分"
                            End If
                        End If

                        dt.Rows.Add(dr) 'データセットに加える（データを挿入）

                        ' Checked from highest to lowest so each row moves exactly one step along
                        ' 11, 12, 13, 14, 21 to 28, 31, 32, 33, 39, 40, 50, 54, 60, 70, 90, 92, 97.
                        ' Checking upward would cascade several steps within one row.
                        If val = 92 Then _
                            val = 97
                        If val = 90 Then _
                            val = 92
                        If val = 70 Then _
                            val = 90
                        If val = 60 Then _
                            val = 70
                        If val = 54 Then _
                            val = 60
                        If val = 50 Then _
                            val = 54
                        If val = 40 Then _
                            val = 50
                        If val = 39 Then _
                            val = 40
                        If val = 33 Then _
                            val = 39
                        If val = 32 Then _
                            val = 33
                        If val = 31 Then _
                            val = 32
                        If val = 28 Then _
                            val = 31
                        If val = 27 Then _
                            val = 28
                        If val = 26 Then _
                            val = 27
                        If val = 25 Then _
                            val = 26
                        If val = 24 Then _
                            val = 25
                        If val = 23 Then _
                            val = 24
                        If val = 22 Then _
                            val = 23
                        If val = 21 Then _
                            val = 22
                        If val = 14 Then _
                            val = 21
                        If val = 13 Then _
                            val = 14
                        If val = 12 Then _
                            val = 13
                        If val = 11 Then _
                            val = 12

                        ' Names are updated after the code advances, so the next row's description
                        ' matches its code. 97 has no successor, so after the 24th row both the
                        ' code and the name stay at 97.
                        If val = 97 Then _
                            sickTypeStr = "食事療養・標準負担額"
                        If val = 92 Then _
                            sickTypeStr = "入院（特定入院料・その他）"
                        If val = 90 Then _
                            sickTypeStr = "入院（入院基本料）"
                        If val = 70 Then _
                            sickTypeStr = "画像診断"
                        If val = 60 Then _
                            sickTypeStr = "検査"
                        If val = 54 Then _
                            sickTypeStr = "麻酔"
                        If val = 50 Then _
                            sickTypeStr = "手術"
                        If val = 40 Then _
                            sickTypeStr = "処置"
                        If val = 39 Then _
                            sickTypeStr = "薬剤料減点"
                        If val = 33 Then _
                            sickTypeStr = "注射（その他）"
                        If val = 32 Then _
                            sickTypeStr = "注射（静脈内）"
                        If val = 31 Then _
                            sickTypeStr = "注射（皮下筋肉内）"
                        If val = 28 Then _
                            sickTypeStr = "投薬（その他）"
                        If val = 27 Then _
                            sickTypeStr = "投薬（調基）"
                        If val = 26 Then _
                            sickTypeStr = "投薬（麻毒）"
                        If val = 25 Then _
                            sickTypeStr = "投薬（処方）"
                        If val = 24 Then _
                            sickTypeStr = "投薬（調剤）"
                        If val = 23 Then _
                            sickTypeStr = "投薬（外用）"
                        If val = 22 Then _
                            sickTypeStr = "投薬（屯服）"
                        If val = 21 Then _
                            sickTypeStr = "投薬（内服）"
                        If val = 14 Then _
                            sickTypeStr = "在宅"
                        If val = 13 Then _
                            sickTypeStr = "医学管理"
                        If val = 12 Then _
                            sickTypeStr = "再診"
                        If val = 11 Then _
                            sickTypeStr = "初診"

                    Next j

                    ' IY is tested before SI so each pass moves only one step: SI becomes IY and
                    ' IY becomes TO. If the tests were in the other order, SI would jump straight
                    ' to TO.
                    If strSI = "IY" Then _
                        strSI = "TO"

                    If strSI = "SI" Then _
                        strSI = "IY"

                Next i

            Next k

            ' The builder derives the INSERT command from the SELECT. Without it, Update would
            ' have no command for the 216 added rows and would throw.
            Dim cb As New OleDbCommandBuilder(da)
            da.Update(ds, "InterpretFieldMeaning")
        End Using
    End Sub
End Class
