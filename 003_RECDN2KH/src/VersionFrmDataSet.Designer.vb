Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("VersionFrmDataSet"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
Public Class VersionFrmDataSet
    Inherits Global.System.Data.DataSet
    
    Private tableVersionFrmDataSet As VersionFrmDataSetDataTable
    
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
            If (Not (ds.Tables("VersionFrmDataSet")) Is Nothing) Then
                MyBase.Tables.Add(New VersionFrmDataSetDataTable(ds.Tables("VersionFrmDataSet")))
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
    Public ReadOnly Property VersionFrmDataSet() As VersionFrmDataSetDataTable
        Get
            Return Me.tableVersionFrmDataSet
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
        Dim cln As VersionFrmDataSet = CType(MyBase.Clone,VersionFrmDataSet)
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
            If (Not (ds.Tables("VersionFrmDataSet")) Is Nothing) Then
                MyBase.Tables.Add(New VersionFrmDataSetDataTable(ds.Tables("VersionFrmDataSet")))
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
        Me.tableVersionFrmDataSet = CType(MyBase.Tables("VersionFrmDataSet"),VersionFrmDataSetDataTable)
        If (initTable = true) Then
            If (Not (Me.tableVersionFrmDataSet) Is Nothing) Then
                Me.tableVersionFrmDataSet.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "VersionFrmDataSet"
        Me.Prefix = ""
        Me.Locale = New Global.System.Globalization.CultureInfo("ja-JP")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableVersionFrmDataSet = New VersionFrmDataSetDataTable()
        MyBase.Tables.Add(Me.tableVersionFrmDataSet)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeVersionFrmDataSet() As Boolean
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
        Dim ds As VersionFrmDataSet = New VersionFrmDataSet()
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
    
    Public Delegate Sub VersionFrmDataSetRowChangeEventHandler(ByVal sender As Object, ByVal e As VersionFrmDataSetRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class VersionFrmDataSetDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private column_recDN__h_update As Global.System.Data.DataColumn
        
        Private column_recDN__h_version As Global.System.Data.DataColumn
        
        Private column_recDN__h_updater As Global.System.Data.DataColumn
        
        Private column_recDN__h_update_point As Global.System.Data.DataColumn
        
        Private columnDSPimport_update As Global.System.Data.DataColumn
        
        Private columnDSPimport_get As Global.System.Data.DataColumn
        
        Private columnDSPimport_updater As Global.System.Data.DataColumn
        
        Private columnDYPimport_update As Global.System.Data.DataColumn
        
        Private columnDYPimport_get As Global.System.Data.DataColumn
        
        Private columnDYPimport_updater As Global.System.Data.DataColumn
        
        Private columnS_import_update As Global.System.Data.DataColumn
        
        Private columnS_import_get As Global.System.Data.DataColumn
        
        Private columnS_import_updater As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "VersionFrmDataSet"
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
        Public ReadOnly Property _recDN__h_updateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column_recDN__h_update
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property _recDN__h_versionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column_recDN__h_version
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property _recDN__h_updaterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column_recDN__h_updater
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property _recDN__h_update_pointColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column_recDN__h_update_point
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DSPimport_updateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDSPimport_update
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DSPimport_getColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDSPimport_get
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DSPimport_updaterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDSPimport_updater
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DYPimport_updateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDYPimport_update
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DYPimport_getColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDYPimport_get
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DYPimport_updaterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDYPimport_updater
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property S_import_updateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnS_import_update
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property S_import_getColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnS_import_get
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property S_import_updaterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnS_import_updater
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As VersionFrmDataSetRow
            Get
                Return CType(Me.Rows(index),VersionFrmDataSetRow)
            End Get
        End Property
        
        Public Event VersionFrmDataSetRowChanging As VersionFrmDataSetRowChangeEventHandler
        
        Public Event VersionFrmDataSetRowChanged As VersionFrmDataSetRowChangeEventHandler
        
        Public Event VersionFrmDataSetRowDeleting As VersionFrmDataSetRowChangeEventHandler
        
        Public Event VersionFrmDataSetRowDeleted As VersionFrmDataSetRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddVersionFrmDataSetRow(ByVal row As VersionFrmDataSetRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddVersionFrmDataSetRow( _
                    ByVal _recDN__h_update As String,  _
                    ByVal _recDN__h_version As String,  _
                    ByVal _recDN__h_updater As String,  _
                    ByVal _recDN__h_update_point As String,  _
                    ByVal DSPimport_update As String,  _
                    ByVal DSPimport_get As String,  _
                    ByVal DSPimport_updater As String,  _
                    ByVal DYPimport_update As String,  _
                    ByVal DYPimport_get As String,  _
                    ByVal DYPimport_updater As String,  _
                    ByVal S_import_update As String,  _
                    ByVal S_import_get As String,  _
                    ByVal S_import_updater As String) As VersionFrmDataSetRow
            Dim rowVersionFrmDataSetRow As VersionFrmDataSetRow = CType(Me.NewRow,VersionFrmDataSetRow)
            Dim columnValuesArray() As Object = New Object() {_recDN__h_update, _recDN__h_version, _recDN__h_updater, _recDN__h_update_point, DSPimport_update, DSPimport_get, DSPimport_updater, DYPimport_update, DYPimport_get, DYPimport_updater, S_import_update, S_import_get, S_import_updater}
            rowVersionFrmDataSetRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowVersionFrmDataSetRow)
            Return rowVersionFrmDataSetRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As VersionFrmDataSetDataTable = CType(MyBase.Clone,VersionFrmDataSetDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New VersionFrmDataSetDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.column_recDN__h_update = MyBase.Columns("recDN**h_update")
            Me.column_recDN__h_version = MyBase.Columns("recDN**h_version")
            Me.column_recDN__h_updater = MyBase.Columns("recDN**h_updater")
            Me.column_recDN__h_update_point = MyBase.Columns("recDN**h_update_point")
            Me.columnDSPimport_update = MyBase.Columns("DSPimport_update")
            Me.columnDSPimport_get = MyBase.Columns("DSPimport_get")
            Me.columnDSPimport_updater = MyBase.Columns("DSPimport_updater")
            Me.columnDYPimport_update = MyBase.Columns("DYPimport_update")
            Me.columnDYPimport_get = MyBase.Columns("DYPimport_get")
            Me.columnDYPimport_updater = MyBase.Columns("DYPimport_updater")
            Me.columnS_import_update = MyBase.Columns("S_import_update")
            Me.columnS_import_get = MyBase.Columns("S_import_get")
            Me.columnS_import_updater = MyBase.Columns("S_import_updater")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.column_recDN__h_update = New Global.System.Data.DataColumn("recDN**h_update", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column_recDN__h_update)
            Me.column_recDN__h_version = New Global.System.Data.DataColumn("recDN**h_version", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column_recDN__h_version)
            Me.column_recDN__h_updater = New Global.System.Data.DataColumn("recDN**h_updater", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column_recDN__h_updater)
            Me.column_recDN__h_update_point = New Global.System.Data.DataColumn("recDN**h_update_point", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column_recDN__h_update_point)
            Me.columnDSPimport_update = New Global.System.Data.DataColumn("DSPimport_update", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDSPimport_update)
            Me.columnDSPimport_get = New Global.System.Data.DataColumn("DSPimport_get", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDSPimport_get)
            Me.columnDSPimport_updater = New Global.System.Data.DataColumn("DSPimport_updater", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDSPimport_updater)
            Me.columnDYPimport_update = New Global.System.Data.DataColumn("DYPimport_update", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDYPimport_update)
            Me.columnDYPimport_get = New Global.System.Data.DataColumn("DYPimport_get", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDYPimport_get)
            Me.columnDYPimport_updater = New Global.System.Data.DataColumn("DYPimport_updater", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDYPimport_updater)
            Me.columnS_import_update = New Global.System.Data.DataColumn("S_import_update", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnS_import_update)
            Me.columnS_import_get = New Global.System.Data.DataColumn("S_import_get", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnS_import_get)
            Me.columnS_import_updater = New Global.System.Data.DataColumn("S_import_updater", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnS_import_updater)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewVersionFrmDataSetRow() As VersionFrmDataSetRow
            Return CType(Me.NewRow,VersionFrmDataSetRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VersionFrmDataSetRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VersionFrmDataSetRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.VersionFrmDataSetRowChangedEvent) Is Nothing) Then
                RaiseEvent VersionFrmDataSetRowChanged(Me, New VersionFrmDataSetRowChangeEvent(CType(e.Row,VersionFrmDataSetRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.VersionFrmDataSetRowChangingEvent) Is Nothing) Then
                RaiseEvent VersionFrmDataSetRowChanging(Me, New VersionFrmDataSetRowChangeEvent(CType(e.Row,VersionFrmDataSetRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.VersionFrmDataSetRowDeletedEvent) Is Nothing) Then
                RaiseEvent VersionFrmDataSetRowDeleted(Me, New VersionFrmDataSetRowChangeEvent(CType(e.Row,VersionFrmDataSetRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.VersionFrmDataSetRowDeletingEvent) Is Nothing) Then
                RaiseEvent VersionFrmDataSetRowDeleting(Me, New VersionFrmDataSetRowChangeEvent(CType(e.Row,VersionFrmDataSetRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveVersionFrmDataSetRow(ByVal row As VersionFrmDataSetRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As VersionFrmDataSet = New VersionFrmDataSet()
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
            attribute2.FixedValue = "VersionFrmDataSetDataTable"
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
    Public Class VersionFrmDataSetRow
        Inherits Global.System.Data.DataRow
        
        Private tableVersionFrmDataSet As VersionFrmDataSetDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVersionFrmDataSet = CType(Me.Table,VersionFrmDataSetDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property _recDN__h_update() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet._recDN__h_updateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'recDN**h_update' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet._recDN__h_updateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property _recDN__h_version() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet._recDN__h_versionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'recDN**h_version' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet._recDN__h_versionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property _recDN__h_updater() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet._recDN__h_updaterColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'recDN**h_updater' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet._recDN__h_updaterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property _recDN__h_update_point() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet._recDN__h_update_pointColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'recDN**h_update_point' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet._recDN__h_update_pointColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DSPimport_update() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet.DSPimport_updateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'DSPimport_update' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet.DSPimport_updateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DSPimport_get() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet.DSPimport_getColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'DSPimport_get' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet.DSPimport_getColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DSPimport_updater() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet.DSPimport_updaterColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'DSPimport_updater' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet.DSPimport_updaterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DYPimport_update() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet.DYPimport_updateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'DYPimport_update' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet.DYPimport_updateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DYPimport_get() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet.DYPimport_getColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'DYPimport_get' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet.DYPimport_getColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DYPimport_updater() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet.DYPimport_updaterColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'DYPimport_updater' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet.DYPimport_updaterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property S_import_update() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet.S_import_updateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'S_import_update' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet.S_import_updateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property S_import_get() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet.S_import_getColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'S_import_get' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet.S_import_getColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property S_import_updater() As String
            Get
                Try 
                    Return CType(Me(Me.tableVersionFrmDataSet.S_import_updaterColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'VersionFrmDataSet' にある列 'S_import_updater' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableVersionFrmDataSet.S_import_updaterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is_recDN__h_updateNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet._recDN__h_updateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set_recDN__h_updateNull()
            Me(Me.tableVersionFrmDataSet._recDN__h_updateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is_recDN__h_versionNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet._recDN__h_versionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set_recDN__h_versionNull()
            Me(Me.tableVersionFrmDataSet._recDN__h_versionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is_recDN__h_updaterNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet._recDN__h_updaterColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set_recDN__h_updaterNull()
            Me(Me.tableVersionFrmDataSet._recDN__h_updaterColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is_recDN__h_update_pointNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet._recDN__h_update_pointColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set_recDN__h_update_pointNull()
            Me(Me.tableVersionFrmDataSet._recDN__h_update_pointColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDSPimport_updateNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet.DSPimport_updateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDSPimport_updateNull()
            Me(Me.tableVersionFrmDataSet.DSPimport_updateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDSPimport_getNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet.DSPimport_getColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDSPimport_getNull()
            Me(Me.tableVersionFrmDataSet.DSPimport_getColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDSPimport_updaterNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet.DSPimport_updaterColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDSPimport_updaterNull()
            Me(Me.tableVersionFrmDataSet.DSPimport_updaterColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDYPimport_updateNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet.DYPimport_updateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDYPimport_updateNull()
            Me(Me.tableVersionFrmDataSet.DYPimport_updateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDYPimport_getNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet.DYPimport_getColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDYPimport_getNull()
            Me(Me.tableVersionFrmDataSet.DYPimport_getColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDYPimport_updaterNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet.DYPimport_updaterColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDYPimport_updaterNull()
            Me(Me.tableVersionFrmDataSet.DYPimport_updaterColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsS_import_updateNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet.S_import_updateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetS_import_updateNull()
            Me(Me.tableVersionFrmDataSet.S_import_updateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsS_import_getNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet.S_import_getColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetS_import_getNull()
            Me(Me.tableVersionFrmDataSet.S_import_getColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsS_import_updaterNull() As Boolean
            Return Me.IsNull(Me.tableVersionFrmDataSet.S_import_updaterColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetS_import_updaterNull()
            Me(Me.tableVersionFrmDataSet.S_import_updaterColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class VersionFrmDataSetRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As VersionFrmDataSetRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As VersionFrmDataSetRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As VersionFrmDataSetRow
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
