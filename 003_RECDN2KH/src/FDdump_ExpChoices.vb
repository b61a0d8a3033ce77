Option Strict Off
Option Explicit On

''' <summary>
''' 明細出力条件（FDdump_Exp_Shaho / FDdump_Exp_Kokuho）のコンボボックスの選択肢。値は Dump_Meisai が読む形：
''' 様式の区分・公費の区分は「番号:名称」（SetMeisVar は Val で番号を、表題は先頭 2 文字を除いた名称を使う）、
''' 保険の法別は「番号2桁:名称」（表題は先頭 3 文字を除く）、公費の法別は法別番号だけ（表示は番号と制度名）。
''' </summary>
Module FDdump_ExpChoices

    ''' <summary>様式の区分（レセプト種別の末尾の数字で見分ける。Dump_Meisai の Select Case の番号）。</summary>
    Public ReadOnly IhorouKubun() As String = {"1:同一県内自己負担額", "2:高額療養費", "3:家族合算", "4:食事療養", "5:生活療養"}

    ''' <summary>社保の保険の法別（CheckDumpRecordForMeisai の cmb_iho_hobetu 1～12）。</summary>
    Public ReadOnly IhoHobetu() As String = {"01:協会けんぽ（01）", "02:船員保険（02）", "03:船員保険・職務外", "04:船員保険・職務上",
        "05:日雇（03）", "06:日雇特例（04）", "07:組合管掌（06）", "08:自衛官等（07）", "09:共済組合・職務外",
        "10:共済組合・職務上", "11:共済組合（31～34）", "12:特例退職等（63・72～75）"}

    ''' <summary>社保の公費の区分（cmb_kouhi_kubun 1～3）。</summary>
    Public ReadOnly KouhiKubun() As String = {"1:医保・老人と公費の併用", "2:公費と公費の併用", "3:公費単独"}

    ''' <summary>公費の法別番号と制度名。</summary>
    Public ReadOnly KouhiHobetu(,) As String = {
        {"10", "感染症（結核・適正医療）"}, {"11", "感染症（結核・入院）"}, {"12", "生活保護"}, {"13", "戦傷病者（療養給付）"},
        {"14", "戦傷病者（更生医療）"}, {"15", "更生医療"}, {"16", "育成医療"}, {"17", "児童福祉（療育）"},
        {"18", "原爆（認定疾病）"}, {"19", "原爆（一般疾病）"}, {"20", "精神保健（措置入院）"}, {"21", "精神通院"},
        {"22", "麻薬"}, {"23", "養育医療"}, {"24", "療養介護"}, {"25", "中国残留邦人等"}, {"28", "感染症（一類・二類）"},
        {"29", "感染症（新感染症）"}, {"30", "医療観察"}, {"38", "肝炎治療"}, {"51", "特定疾患"},
        {"52", "小児慢性特定疾病"}, {"53", "児童福祉施設措置"}, {"54", "難病"}, {"66", "石綿健康被害"},
        {"79", "障害児施設医療"}}

    ''' <summary>値と表示が同じ選択肢を並べる。</summary>
    Public Sub SetChoices(ByVal combo As ComboBox, ByVal items() As String)
        ' SetChoices and SetKouhiHobetuChoices both build this two-column table. Bind later names
        ' these same columns as ValueMember and DisplayMember, so the column names here must stay
        ' in step with Bind.
        Dim table As New DataTable
        table.Columns.Add("値")
        table.Columns.Add("表示")
        For Each item As String In items
            ' The value and the display are the same text, so SelectedValue later yields the whole
            ' item, such as "2:高額療養費", and not just its number.
            table.Rows.Add(item, item)
        Next
        Bind(combo, table)
    End Sub

    ''' <summary>公費の法別：値は法別番号、表示は「番号 制度名」。</summary>
    Public Sub SetKouhiHobetuChoices(ByVal combo As ComboBox)
        Dim table As New DataTable
        table.Columns.Add("値")
        table.Columns.Add("表示")
        ' GetLength(0) counts the rows of the two-dimensional array, so each code/name pair
        ' becomes one row, however many pairs KouhiHobetu holds.
        For i As Integer = 0 To KouhiHobetu.GetLength(0) - 1
            ' For the pair {"12", "生活保護"}, the row's value is "12" and its display is "12 生活保護".
            table.Rows.Add(KouhiHobetu(i, 0), KouhiHobetu(i, 0) & " " & KouhiHobetu(i, 1))
        Next
        Bind(combo, table)
    End Sub

    Private Sub Bind(ByVal combo As ComboBox, ByVal table As DataTable)
        ' These names must match the column names "表示" and "値" that both callers create.
        combo.DisplayMember = "表示"
        combo.ValueMember = "値"
        combo.DataSource = table
    End Sub
End Module
