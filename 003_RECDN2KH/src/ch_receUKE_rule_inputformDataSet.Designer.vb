Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("ch_receUKE_rule_inputformDataSet"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Public Class ch_receUKE_rule_inputformDataSet
    Inherits Global.System.Data.DataSet
    
    Private tablech_receUKE_rule_inputformDataSet As ch_receUKE_rule_inputformDataSetDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("ch_receUKE_rule_inputformDataSet")) Is Nothing) Then
                MyBase.Tables.Add(New ch_receUKE_rule_inputformDataSetDataTable(ds.Tables("ch_receUKE_rule_inputformDataSet")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property h() As ch_receUKE_rule_inputformDataSetDataTable
        Get
            Return Me.tablech_receUKE_rule_inputformDataSet
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As ch_receUKE_rule_inputformDataSet = CType(MyBase.Clone,ch_receUKE_rule_inputformDataSet)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ch_receUKE_rule_inputformDataSet")) Is Nothing) Then
                MyBase.Tables.Add(New ch_receUKE_rule_inputformDataSetDataTable(ds.Tables("ch_receUKE_rule_inputformDataSet")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tablech_receUKE_rule_inputformDataSet = CType(MyBase.Tables("ch_receUKE_rule_inputformDataSet"),ch_receUKE_rule_inputformDataSetDataTable)
        If (initTable = true) Then
            If (Not (Me.tablech_receUKE_rule_inputformDataSet) Is Nothing) Then
                Me.tablech_receUKE_rule_inputformDataSet.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "ch_receUKE_rule_inputformDataSet"
        Me.Prefix = ""
        Me.Locale = New Global.System.Globalization.CultureInfo("ja-JP")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tablech_receUKE_rule_inputformDataSet = New ch_receUKE_rule_inputformDataSetDataTable()
        MyBase.Tables.Add(Me.tablech_receUKE_rule_inputformDataSet)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializech_receUKE_rule_inputformDataSet() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As ch_receUKE_rule_inputformDataSet = New ch_receUKE_rule_inputformDataSet()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub ch_receUKE_rule_inputformDataSetRowChangeEventHandler(ByVal sender As Object, ByVal e As ch_receUKE_rule_inputformDataSetRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class ch_receUKE_rule_inputformDataSetDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnrule_no As Global.System.Data.DataColumn
        
        Private columnレコード識別情報 As Global.System.Data.DataColumn
        
        Private column項目番号 As Global.System.Data.DataColumn
        
        Private columnチェックルール As Global.System.Data.DataColumn
        
        Private columnユーザー対処方法 As Global.System.Data.DataColumn
        
        Private column重要度 As Global.System.Data.DataColumn
        
        Private column重要度フラグ As Global.System.Data.DataColumn
        
        Private column処理レベル As Global.System.Data.DataColumn
        
        Private columnCHECK_TIMING As Global.System.Data.DataColumn
        
        Private columnチェックコード作成済み As Global.System.Data.DataColumn
        
        Private columnチェックコード作成状態 As Global.System.Data.DataColumn
        
        Private columnバイトテスト状況 As Global.System.Data.DataColumn
        
        Private columnドレミテスト状況 As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ch_receUKE_rule_inputformDataSet"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property rule_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrule_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property レコード識別情報Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnレコード識別情報
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 項目番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column項目番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property チェックルールColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnチェックルール
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ユーザー対処方法Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnユーザー対処方法
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 重要度Column() As Global.System.Data.DataColumn
            Get
                Return Me.column重要度
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 重要度フラグColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column重要度フラグ
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 処理レベルColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column処理レベル
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CHECK_TIMINGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHECK_TIMING
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property チェックコード作成済みColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnチェックコード作成済み
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property チェックコード作成状態Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnチェックコード作成状態
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property バイトテスト状況Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnバイトテスト状況
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ドレミテスト状況Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnドレミテスト状況
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ch_receUKE_rule_inputformDataSetRow
            Get
                Return CType(Me.Rows(index),ch_receUKE_rule_inputformDataSetRow)
            End Get
        End Property
        
        Public Event ch_receUKE_rule_inputformDataSetRowChanging As ch_receUKE_rule_inputformDataSetRowChangeEventHandler
        
        Public Event ch_receUKE_rule_inputformDataSetRowChanged As ch_receUKE_rule_inputformDataSetRowChangeEventHandler
        
        Public Event ch_receUKE_rule_inputformDataSetRowDeleting As ch_receUKE_rule_inputformDataSetRowChangeEventHandler
        
        Public Event ch_receUKE_rule_inputformDataSetRowDeleted As ch_receUKE_rule_inputformDataSetRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub Addch_receUKE_rule_inputformDataSetRow(ByVal row As ch_receUKE_rule_inputformDataSetRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function Addch_receUKE_rule_inputformDataSetRow(ByVal rule_no As Integer, ByVal レコード識別情報 As String, ByVal 項目番号 As String, ByVal チェックルール As String, ByVal ユーザー対処方法 As String, ByVal 重要度 As String, ByVal 重要度フラグ As Short, ByVal 処理レベル As String, ByVal CHECK_TIMING As String, ByVal チェックコード作成済み As Date, ByVal チェックコード作成状態 As String, ByVal バイトテスト状況 As Date, ByVal ドレミテスト状況 As Date) As ch_receUKE_rule_inputformDataSetRow
            Dim ch_receUKE_rule_inputformDataSetRowAddch_receUKE_rule_inputformDataSetRow As ch_receUKE_rule_inputformDataSetRow = CType(Me.NewRow,ch_receUKE_rule_inputformDataSetRow)
            Dim columnValuesArray() As Object = New Object() {rule_no, レコード識別情報, 項目番号, チェックルール, ユーザー対処方法, 重要度, 重要度フラグ, 処理レベル, CHECK_TIMING, チェックコード作成済み, チェックコード作成状態, バイトテスト状況, ドレミテスト状況}
            ch_receUKE_rule_inputformDataSetRowAddch_receUKE_rule_inputformDataSetRow.ItemArray = columnValuesArray
            Me.Rows.Add(ch_receUKE_rule_inputformDataSetRowAddch_receUKE_rule_inputformDataSetRow)
            Return ch_receUKE_rule_inputformDataSetRowAddch_receUKE_rule_inputformDataSetRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ch_receUKE_rule_inputformDataSetDataTable = CType(MyBase.Clone,ch_receUKE_rule_inputformDataSetDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ch_receUKE_rule_inputformDataSetDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnrule_no = MyBase.Columns("rule_no")
            Me.columnレコード識別情報 = MyBase.Columns("レコード識別情報")
            Me.column項目番号 = MyBase.Columns("項目番号")
            Me.columnチェックルール = MyBase.Columns("チェックルール")
            Me.columnユーザー対処方法 = MyBase.Columns("ユーザー対処方法")
            Me.column重要度 = MyBase.Columns("重要度")
            Me.column重要度フラグ = MyBase.Columns("重要度フラグ")
            Me.column処理レベル = MyBase.Columns("処理レベル")
            Me.columnCHECK_TIMING = MyBase.Columns("CHECK_TIMING")
            Me.columnチェックコード作成済み = MyBase.Columns("チェックコード作成済み")
            Me.columnチェックコード作成状態 = MyBase.Columns("チェックコード作成状態")
            Me.columnバイトテスト状況 = MyBase.Columns("バイトテスト状況")
            Me.columnドレミテスト状況 = MyBase.Columns("ドレミテスト状況")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnrule_no = New Global.System.Data.DataColumn("rule_no", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrule_no)
            Me.columnレコード識別情報 = New Global.System.Data.DataColumn("レコード識別情報", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnレコード識別情報)
            Me.column項目番号 = New Global.System.Data.DataColumn("項目番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column項目番号)
            Me.columnチェックルール = New Global.System.Data.DataColumn("チェックルール", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnチェックルール)
            Me.columnユーザー対処方法 = New Global.System.Data.DataColumn("ユーザー対処方法", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnユーザー対処方法)
            Me.column重要度 = New Global.System.Data.DataColumn("重要度", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column重要度)
            Me.column重要度フラグ = New Global.System.Data.DataColumn("重要度フラグ", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column重要度フラグ)
            Me.column処理レベル = New Global.System.Data.DataColumn("処理レベル", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column処理レベル)
            Me.columnCHECK_TIMING = New Global.System.Data.DataColumn("CHECK_TIMING", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHECK_TIMING)
            Me.columnチェックコード作成済み = New Global.System.Data.DataColumn("チェックコード作成済み", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnチェックコード作成済み)
            Me.columnチェックコード作成状態 = New Global.System.Data.DataColumn("チェックコード作成状態", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnチェックコード作成状態)
            Me.columnバイトテスト状況 = New Global.System.Data.DataColumn("バイトテスト状況", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnバイトテスト状況)
            Me.columnドレミテスト状況 = New Global.System.Data.DataColumn("ドレミテスト状況", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnドレミテスト状況)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Newch_receUKE_rule_inputformDataSetRow() As ch_receUKE_rule_inputformDataSetRow
            Return CType(Me.NewRow,ch_receUKE_rule_inputformDataSetRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ch_receUKE_rule_inputformDataSetRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ch_receUKE_rule_inputformDataSetRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ch_receUKE_rule_inputformDataSetRowChangedEvent) Is Nothing) Then
                RaiseEvent ch_receUKE_rule_inputformDataSetRowChanged(Me, New ch_receUKE_rule_inputformDataSetRowChangeEvent(CType(e.Row,ch_receUKE_rule_inputformDataSetRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ch_receUKE_rule_inputformDataSetRowChangingEvent) Is Nothing) Then
                RaiseEvent ch_receUKE_rule_inputformDataSetRowChanging(Me, New ch_receUKE_rule_inputformDataSetRowChangeEvent(CType(e.Row,ch_receUKE_rule_inputformDataSetRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ch_receUKE_rule_inputformDataSetRowDeletedEvent) Is Nothing) Then
                RaiseEvent ch_receUKE_rule_inputformDataSetRowDeleted(Me, New ch_receUKE_rule_inputformDataSetRowChangeEvent(CType(e.Row,ch_receUKE_rule_inputformDataSetRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ch_receUKE_rule_inputformDataSetRowDeletingEvent) Is Nothing) Then
                RaiseEvent ch_receUKE_rule_inputformDataSetRowDeleting(Me, New ch_receUKE_rule_inputformDataSetRowChangeEvent(CType(e.Row,ch_receUKE_rule_inputformDataSetRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Removech_receUKE_rule_inputformDataSetRow(ByVal row As ch_receUKE_rule_inputformDataSetRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As ch_receUKE_rule_inputformDataSet = New ch_receUKE_rule_inputformDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ch_receUKE_rule_inputformDataSetDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class ch_receUKE_rule_inputformDataSetRow
        Inherits Global.System.Data.DataRow
        
        Private tablech_receUKE_rule_inputformDataSet As ch_receUKE_rule_inputformDataSetDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablech_receUKE_rule_inputformDataSet = CType(Me.Table,ch_receUKE_rule_inputformDataSetDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property rule_no() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.rule_noColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 'rule_no' の値は DBNull で"& _ 
                            "す。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.rule_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property レコード識別情報() As String
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.レコード識別情報Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 'レコード識別情報' の値は DB"& _ 
                            "Null です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.レコード識別情報Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 項目番号() As String
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.項目番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 '項目番号' の値は DBNull で"& _ 
                            "す。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.項目番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property チェックルール() As String
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.チェックルールColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 'チェックルール' の値は DBNu"& _ 
                            "ll です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.チェックルールColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ユーザー対処方法() As String
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.ユーザー対処方法Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 'ユーザー対処方法' の値は D"& _ 
                            "BNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.ユーザー対処方法Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 重要度() As String
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.重要度Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 '重要度' の値は DBNull で"& _ 
                            "す。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.重要度Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 重要度フラグ() As Short
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.重要度フラグColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 '重要度フラグ' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.重要度フラグColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 処理レベル() As String
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.処理レベルColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 '処理レベル' の値は DBNull "& _ 
                            "です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.処理レベルColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CHECK_TIMING() As String
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.CHECK_TIMINGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 'CHECK_TIMING' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.CHECK_TIMINGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property チェックコード作成済み() As Date
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.チェックコード作成済みColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 'チェックコード作成済み' の値"& _ 
                            "は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.チェックコード作成済みColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property チェックコード作成状態() As String
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.チェックコード作成状態Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 'チェックコード作成状態' の値"& _ 
                            "は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.チェックコード作成状態Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property バイトテスト状況() As Date
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.バイトテスト状況Column),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 'バイトテスト状況' の値は D"& _ 
                            "BNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.バイトテスト状況Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ドレミテスト状況() As Date
            Get
                Try 
                    Return CType(Me(Me.tablech_receUKE_rule_inputformDataSet.ドレミテスト状況Column),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'ch_receUKE_rule_inputformDataSet' にある列 'ドレミテスト状況' の値は "& _ 
                            "DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tablech_receUKE_rule_inputformDataSet.ドレミテスト状況Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isrule_noNull() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.rule_noColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setrule_noNull()
            Me(Me.tablech_receUKE_rule_inputformDataSet.rule_noColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isレコード識別情報Null() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.レコード識別情報Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setレコード識別情報Null()
            Me(Me.tablech_receUKE_rule_inputformDataSet.レコード識別情報Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is項目番号Null() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.項目番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set項目番号Null()
            Me(Me.tablech_receUKE_rule_inputformDataSet.項目番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsチェックルールNull() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.チェックルールColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetチェックルールNull()
            Me(Me.tablech_receUKE_rule_inputformDataSet.チェックルールColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isユーザー対処方法Null() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.ユーザー対処方法Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setユーザー対処方法Null()
            Me(Me.tablech_receUKE_rule_inputformDataSet.ユーザー対処方法Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is重要度Null() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.重要度Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set重要度Null()
            Me(Me.tablech_receUKE_rule_inputformDataSet.重要度Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is重要度フラグNull() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.重要度フラグColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set重要度フラグNull()
            Me(Me.tablech_receUKE_rule_inputformDataSet.重要度フラグColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is処理レベルNull() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.処理レベルColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set処理レベルNull()
            Me(Me.tablech_receUKE_rule_inputformDataSet.処理レベルColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCHECK_TIMINGNull() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.CHECK_TIMINGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCHECK_TIMINGNull()
            Me(Me.tablech_receUKE_rule_inputformDataSet.CHECK_TIMINGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isチェックコード作成済みNull() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.チェックコード作成済みColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setチェックコード作成済みNull()
            Me(Me.tablech_receUKE_rule_inputformDataSet.チェックコード作成済みColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isチェックコード作成状態Null() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.チェックコード作成状態Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setチェックコード作成状態Null()
            Me(Me.tablech_receUKE_rule_inputformDataSet.チェックコード作成状態Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isバイトテスト状況Null() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.バイトテスト状況Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setバイトテスト状況Null()
            Me(Me.tablech_receUKE_rule_inputformDataSet.バイトテスト状況Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isドレミテスト状況Null() As Boolean
            Return Me.IsNull(Me.tablech_receUKE_rule_inputformDataSet.ドレミテスト状況Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setドレミテスト状況Null()
            Me(Me.tablech_receUKE_rule_inputformDataSet.ドレミテスト状況Column) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class ch_receUKE_rule_inputformDataSetRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ch_receUKE_rule_inputformDataSetRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As ch_receUKE_rule_inputformDataSetRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As ch_receUKE_rule_inputformDataSetRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
