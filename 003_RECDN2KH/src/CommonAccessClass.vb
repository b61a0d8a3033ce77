Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Reflection
Imports System.Text

''' <summary>
''' Access の DoCmd に当たる画面操作：名前でフォームを開く・閉じる、レポート（グリッド表示）を開く、
''' リストボックスの行を作る、オプショングループの値を読む、グリッドを CSV に書き出す。
''' </summary>
Public Module CommonAccessClass

    ''' <summary>
    ''' Only the preview value is defined. OpenReport takes a PrintType but does not read it.
    ''' </summary>
    Public Enum PrintType
        acViewPreview = 2
    End Enum

    ''' <summary>
    ''' 名前がクラス名と違うフォーム。"Henrei" は返戻一覧（Henrei はモジュール名）、"FDout" は
    ''' 請求月ひとつを一枚のディスクに書く画面。
    ''' </summary>
    Private ReadOnly FormAlias As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase) From {
        {"Henrei", GetType(HenreiForm)},
        {"FDout", GetType(FDoutSeikyuMonth)}}

    ''' <summary>閉じる途中のフォーム（OpenForm で見つけない）。</summary>
    Private ReadOnly ClosingForms As New List(Of Form)

    ''' <summary>開いているフォーム。</summary>
    Public ReadOnly Property FormObjects() As FormCollection
        Get
            Return Application.OpenForms
        End Get
    End Property

    ''' <summary>
    ''' フォームを名前（大文字小文字を区別しない）で開く。開いていれば前面に出して Form_Open を呼ぶ。
    ''' 新しく開くときは読み込み前に共有の OpenArgs を設定し、WindowMode 0 はモーダル（呼び出し元は
    ''' 次の行で結果を読む）、それ以外はモードレスで表示する。FilterName, WhereCondition は使わない。
    ''' </summary>
    Public Sub OpenForm(ByVal FormName As String, Optional ByVal FilterName As String = "", _
                        Optional ByVal WhereCondition As String = "", Optional ByVal WindowMode As Integer = 0, _
                        Optional ByVal OpenArgs As Object = "")
        Dim formType As Type = FindFormType(FormName)
        If formType Is Nothing Then
            Throw New ArgumentException("フォーム「" & FormName & "」がありません。")
        End If

        Dim openOne As Form = FindOpenForm(FormName, formType)
        If openOne IsNot Nothing Then
            openOne.Activate()
            openOne.BringToFront()
            ' A reopened form does not get the new OpenArgs; it only runs Form_Open again.
            CallFormEvent(openOne, "Form_Open")
            Exit Sub
        End If

        ' OpenArgs is a public shared field, so it must be set before CreateInstance runs the
        ' constructor and Load. Being shared, it holds the last value set for that form class. The
        ' default "" stays "".
        Dim args As FieldInfo = formType.GetField("OpenArgs", BindingFlags.Public Or BindingFlags.Static)
        If args IsNot Nothing Then
            args.SetValue(Nothing, CStr(OpenArgs))
        End If

        Dim f As Form = CType(Activator.CreateInstance(formType), Form)
        If WindowMode = 0 Then
            ' ShowDialog blocks until the form closes, which is why callers can read results on
            ' the next line. A dialog is not disposed on close, so it is disposed here.
            f.ShowDialog()
            f.Dispose()
        Else
            f.Show()
        End If
    End Sub

    ''' <summary>
    ''' その名前の開いているフォームの Form_Unload（一時テーブルの後始末）を呼んで閉じる。
    ''' モードレスのフォームは隠してから後で閉じるので、呼び出し元が次に開くフォームが先に開き、
    ''' 最後のフォームを閉じたことにはならない（ShutdownMode AfterAllFormsClose）。
    ''' </summary>
    Public Sub CloseForm(ByVal FormName As String)
        ' For an unknown name formType is Nothing, and FindOpenForm can then match only on the
        ' form's Name.
        Dim formType As Type = FindFormType(FormName)
        Dim f As Form = FindOpenForm(FormName, formType)
        ' Repeats until no matching open form is left, so every instance goes. Each form is added
        ' to ClosingForms first, which stops FindOpenForm returning it again and lets the loop end
        ' even while a closed dialog is still listed as open.
        Do While f IsNot Nothing
            CallFormEvent(f, "Form_Unload")
            ClosingForms.Add(f)
            ' ClosingFormClosed takes the form back out of ClosingForms once it has really closed.
            AddHandler f.FormClosed, AddressOf ClosingFormClosed
            If f.Modal Then
                f.Close()
            Else
                f.Hide()
                ' BeginInvoke defers the close to the message loop, after the caller's next
                ' OpenForm has already shown its form.
                f.BeginInvoke(New Action(Of Form)(AddressOf CloseWhenEnabled), f)
            End If
            f = FindOpenForm(FormName, formType)
        Loop
    End Sub

    ''' <summary>
    ''' 閉じる。メッセージ（次に開くフォームの Load から出たものなど）のモーダル表示中は他のフォームが
    ''' 無効にされていて Close が無視されるので、有効に戻ってから閉じる。
    ''' </summary>
    Private Sub CloseWhenEnabled(ByVal f As Form)
        ' A disabled form is not closed yet; it waits for EnabledChanged instead.
        If f.Enabled Then
            f.Close()
        Else
            AddHandler f.EnabledChanged, AddressOf ClosingFormEnabled
        End If
    End Sub

    Private Sub ClosingFormEnabled(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As Form = CType(sender, Form)
        RemoveHandler f.EnabledChanged, AddressOf ClosingFormEnabled
        ' The handler unsubscribes itself and posts CloseWhenEnabled again. That call closes the
        ' form if it is enabled, or subscribes anew if it was disabled again.
        f.BeginInvoke(New Action(Of Form)(AddressOf CloseWhenEnabled), f)
    End Sub

    Private Sub ClosingFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ClosingForms.Remove(CType(sender, Form))
    End Sub

    ''' <summary>
    ''' レポートをグリッド表示のフォームで開く。"kenshin_ErrorLogRpt" は WhereCondition の行だけを示す。
    ''' </summary>
    Public Sub OpenReport(ByVal ReportName As String, ByVal View As PrintType, ByVal FilterName As String, _
                          ByVal WhereCondition As String)
        ' Each case builds its own viewer and shows it modeless. View and FilterName are not read.
        Select Case ReportName
            Case "ErLogRpt_makeFD"
                Dim viewer As New ReportViewMakeFD
                viewer.Show()
            Case "kenshin_ErrorLogRpt"
                Dim viewer As New KenshinReportView
                viewer.Kenshin_ErrorLogTblTableAdapter.WhereCondition = WhereCondition
                viewer.Show()
            Case "DumpRpt_KouhiAri", "DumpRpt_KouhiNasi"
                Dim viewer As New DumpRptView(ReportName)
                viewer.Show()
            Case "ch_receUKE_ruleRpt"
                Dim viewer As New ch_receUKE_ruleReportView
                viewer.Show()
            Case Else
                Throw New ArgumentException("レポート「" & ReportName & "」がありません。")
        End Select
    End Sub

    ''' <summary>
    ''' リストボックスの行（ItemListData）を表・クエリまたは SELECT 文から作る。表示文字列は列を
    ''' ColWidths の幅（ピクセル、半角一文字 6 ピクセルで数える）に揃えて並べ、幅 0 の列は出さない。
    ''' </summary>
    Public Function DBItemListCreate(ByVal Source As String, Optional ByVal ColWidths As Integer() = Nothing) As ArrayList
        Dim list As New ArrayList
        Dim sql As String = Source
        ' Text not starting with select (leading spaces and case ignored) is taken as a table or
        ' query name, e.g. tbl_x becomes SELECT * FROM [tbl_x].
        If Not Source.TrimStart().StartsWith("select", StringComparison.OrdinalIgnoreCase) Then
            sql = "SELECT * FROM [" & Source & "]"
        End If
        Dim sjis As Encoding = Encoding.GetEncoding(932)
        ' The database path has no drive letter, so it resolves on the current drive.
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=\drs\win3\recdn2kh.mdb")
            cn.Open()
            Dim cmd As OleDbCommand = cn.CreateCommand()
            cmd.CommandText = sql
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            Do While reader.Read()
                Dim values(reader.FieldCount - 1) As Object
                For i As Integer = 0 To values.Length - 1
                    values(i) = reader(i)
                Next
                Dim display As New StringBuilder
                For i As Integer = 0 To values.Length - 1
                    Dim text As String = If(IsDBNull(values(i)), "", CStr(values(i)))
                    ' Columns beyond ColWidths, or every column when ColWidths is Nothing, are
                    ' joined by single spaces.
                    If ColWidths Is Nothing OrElse i >= ColWidths.Length Then
                        If display.Length > 0 Then display.Append(" ")
                        display.Append(text)
                    ElseIf ColWidths(i) > 0 Then
                        display.Append(text)
                        If i < values.Length - 1 Then
                            ' The padding is the pixel width over 6, less the text's Shift_JIS
                            ' byte count, where a full-width character counts 2, with at least one
                            ' space. For example, width 60 and ABC gives 7 spaces, while two
                            ' full-width characters give 6. The last column gets no padding.
                            display.Append(" "c, Math.Max(1, ColWidths(i) \ 6 - sjis.GetByteCount(text)))
                        End If
                    End If
                Next
                ' ItemListData keeps every column value, including the zero-width ones, beside the
                ' trimmed display string.
                list.Add(New ItemListData(display.ToString().TrimEnd(), values))
            Loop
            reader.Close()
        End Using
        Return list
    End Function

    ''' <summary>グループボックス内でチェックされたラジオボタンの Tag。どれもチェックされていなければ Nothing。</summary>
    Public Function GetValueInGroupBox(ByVal group As GroupBox) As String
        For Each c As Control In group.Controls
            If TypeOf c Is RadioButton AndAlso CType(c, RadioButton).Checked Then
                ' The first checked button in control order wins.
                Return CStr(c.Tag)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>保存先を尋ねてグリッドを CSV に書き出す。</summary>
    Public Sub OutputCsvGrid(ByVal grid As DataGridView)
        Using dialog As New SaveFileDialog
            dialog.Filter = "CSVファイル (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
            If dialog.ShowDialog() = DialogResult.OK Then
                OutputCsvGridCore(grid, dialog.FileName)
            End If
        End Using
    End Sub

    ''' <summary>グリッドの見出しと各行の値を Shift_JIS の CSV に書く。</summary>
    Public Sub OutputCsvGridCore(ByVal grid As DataGridView, ByVal path As String)
        ' Any existing file is overwritten.
        Using writer As New StreamWriter(path, False, Encoding.GetEncoding(932))
            Dim cells As New List(Of String)
            ' Every column is written, visible or not. The placeholder new row is skipped below.
            For Each column As DataGridViewColumn In grid.Columns
                cells.Add(CsvField(column.HeaderText))
            Next
            writer.WriteLine(String.Join(",", cells))
            For Each row As DataGridViewRow In grid.Rows
                If row.IsNewRow Then Continue For
                cells.Clear()
                For Each cell As DataGridViewCell In row.Cells
                    cells.Add(CsvField(If(cell.Value Is Nothing OrElse IsDBNull(cell.Value), "", CStr(cell.Value))))
                Next
                writer.WriteLine(String.Join(",", cells))
            Next
        End Using
    End Sub

    Private Function CsvField(ByVal text As String) As String
        ' A field holding a comma, quote, CR or LF is wrapped in quotes with inner quotes doubled,
        ' e.g. a"b becomes "a""b".
        If text.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & text.Replace("""", """""") & """"
        End If
        Return text
    End Function

    ''' <summary>自動テスト（/AutoFCTest を付けて起動）で動いているか。</summary>
    Public Function FromAutoFCTest() As Boolean
        ' Every argument is checked, including the program path at index 0, ignoring case.
        For Each arg As String In Environment.GetCommandLineArgs()
            If String.Equals(arg, "/AutoFCTest", StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Private Function FindFormType(ByVal FormName As String) As Type
        Dim aliased As Type = Nothing
        If FormAlias.TryGetValue(FormName, aliased) Then Return aliased
        ' Only Form subclasses in this assembly are considered, and the first whose class name
        ' matches, ignoring case, is returned.
        For Each t As Type In GetType(CommonAccessClass).Assembly.GetTypes()
            If t.IsSubclassOf(GetType(Form)) AndAlso String.Equals(t.Name, FormName, StringComparison.OrdinalIgnoreCase) Then
                Return t
            End If
        Next
        Return Nothing
    End Function

    Private Function FindOpenForm(ByVal FormName As String, ByVal formType As Type) As Form
        For Each f As Form In Application.OpenForms
            If ClosingForms.Contains(f) Then Continue For
            ' Matches by type or by the form's Name property, so a form whose Name differs from
            ' its class can still be found.
            If f.GetType() Is formType OrElse String.Equals(f.Name, FormName, StringComparison.OrdinalIgnoreCase) Then
                Return f
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>フォームの Access 由来のイベント手続き（Form_Open, Form_Unload）があれば呼ぶ。</summary>
    Private Sub CallFormEvent(ByVal f As Form, ByVal name As String)
        Dim m As MethodInfo = f.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        If m IsNot Nothing Then
            ' Invoked with one argument, 0, so the method must take exactly one parameter that
            ' accepts an Integer. Forms without the method are skipped.
            m.Invoke(f, New Object() {0})
        End If
    End Sub
End Module
