'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DumpRpt_KouhiNasiReportDataSet"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
Public Class DumpRpt_KouhiNasiReportDataSet
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' The single typed table of this DataSet. This field, and the column fields inside the table,
    ''' are bound by InitVars. They must be rebound whenever the tables are replaced, or they keep
    ''' pointing at tables and columns this DataSet no longer holds.
    ''' </summary>
    Private tableQryForDumpRpt_meisai As QryForDumpRpt_meisaiDataTable
    
    ''' <summary>
    ''' Held in this class's own field because the property below is overridden. InitClass sets
    ''' IncludeSchema, so the schema travels with the serialized data unless a caller changes the
    ''' mode.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    ''' <summary>
    ''' Default constructor. It gives a ready instance that holds one QryForDumpRpt_meisai table
    ''' with its 68 columns, the fixed DataSetName and Namespace, and constraint checking turned on.
    ''' The table field is already bound when the constructor returns.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        ' The base constructor leaves Tables and Relations empty, so at this point InitClass has
        ' nothing to collide with.
        MyBase.New
        ' BeginInit and EndInit bracket InitClass, so the table is added while the DataSet is
        ' marked as initializing.
        Me.BeginInit
        ' InitClass both creates the typed table and stores it in tableQryForDumpRpt_meisai, so
        ' this path needs no separate InitVars call to bind the field.
        Me.InitClass
        ' Removing a table or relation must rebind the typed field. Otherwise QryForDumpRpt_meisai
        ' would keep returning a table that is no longer in Tables. The handlers are attached
        ' after InitClass, so building the schema never fires them.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        ' One delegate instance serves both collections. Table removals and relation removals
        ' therefore go through the same rebind logic in SchemaChanged.
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        ' InitClass defines no relations, so Relations starts empty. If a caller later adds and
        ' then removes a relation, InitVars runs again. That rebind only re-reads the same table
        ' and columns by name, so it changes nothing.
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        ' EndInit closes the bracket opened by BeginInit, after both handlers are attached.
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor with two paths. On a binary payload the base has already rebuilt
    ''' tables and rows. On an XML payload the schema string and the data are read here.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing false tells the base not to build the schema itself, because each path below
        ' builds it. The binary path relies on the base having restored it already.
        MyBase.New(info, context, false)
        ' On the binary path the base has already rebuilt the typed table and its rows.
        ' InitVars(false) only picks up the table field, because the table's own serialization
        ' constructor has bound its columns.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            ' The binary path ends with the same handler wiring as the default constructor and the
            ' XML path. Every construction route therefore rebinds the field when a table is later
            ' removed.
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            ' Returning here skips both the schema parsing and GetSerializationData below, because
            ' the base constructor has already restored schema and rows from the binary payload.
            Return
        End If
        ' The schema arrives as an XML string stored under "XmlSchema". Both branches below parse
        ' it.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' The mode comes from what was recorded in the serialization info. ExcludeSchema input
        ' goes to the Else branch and is read straight into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is read into a plain DataSet first, so the typed table can be built from
            ' it instead of a plain DataTable taking its place.
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ' ReadXmlSchema fills only the temporary ds. This DataSet is untouched until the typed
            ' table is added and the Merge below runs.
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' If the schema has no QryForDumpRpt_meisai table, none is added, and after InitVars
            ' the typed property returns Nothing.
            If (Not (ds.Tables("QryForDumpRpt_meisai")) Is Nothing) Then
                ' The typed copy takes only table-level settings from the schema table and has no
                ' columns yet. The Merge below supplies the columns and the rows.
                MyBase.Tables.Add(New QryForDumpRpt_meisaiDataTable(ds.Tables("QryForDumpRpt_meisai")))
            End If
            ' DataSet-level settings are copied before Merge, so the merged table takes its
            ' inherited locale, namespace and case rules from this DataSet.
            Me.DataSetName = ds.DataSetName
            ' This constructor never calls InitClass, so DataSetName, Prefix, Namespace, Locale,
            ' CaseSensitive and EnforceConstraints all come from the serialized schema rather than
            ' from the values InitClass would set.
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The typed table must already be in Tables when Merge runs. Merge matches tables by
            ' name and fills that existing table, and MissingSchemaAction.Add creates its columns.
            ' If Merge ran first, a plain DataTable would hold the name QryForDumpRpt_meisai and
            ' the CType in InitVars would throw InvalidCastException.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            ' Binds the table field and, through InitVars(True), every column field, now that
            ' Merge has created the columns.
            Me.InitVars
        Else
            ' Without IncludeSchema, the schema is read directly into this DataSet.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Rows are loaded only after the schema is in place, so every value lands in an existing
        ' column.
        Me.GetSerializationData(info, context)
        ' The handlers are attached last, so building the schema above never triggers
        ' SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        ' Me.Relations and MyBase.Relations return the same collection, because the shadowed
        ' Relations property returns the base one. Both AddHandler lines therefore target the base
        ' collections.
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Typed entry point to the one table. A caller reaches its rows through the table's default
    ''' Item property, for example ds.QryForDumpRpt_meisai(0) for the first row.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property QryForDumpRpt_meisai() As QryForDumpRpt_meisaiDataTable
        Get
            ' Can be Nothing when a deserialized schema had no such table, or after the table was
            ' removed and SchemaChanged rebound the field.
            Return Me.tableQryForDumpRpt_meisai
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            ' Overridden so the mode is held in _schemaSerializationMode, which Clone copies
            ' explicitly.
            Return Me._schemaSerializationMode
        End Get
        Set
            ' Only the private field changes. The base property's setter is not called, so the
            ' value is read back solely through this override, by Clone and by anything that
            ' queries the property.
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadowed only to hide the collection from designer serialization. It returns the same
    ''' collection as the base.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    ''' <summary>
    ''' Shadowed for the same reason as Tables. It returns the base collection unchanged.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Override the base calls when it needs a derived DataSet to build its own schema. It repeats
    ''' the BeginInit, InitClass, EndInit sequence of the default constructor but attaches no
    ''' SchemaChanged handlers.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        ' InitClass adds the table unconditionally, so this suits an instance whose Tables is
        ' still empty. Adding a second table named QryForDumpRpt_meisai in the same namespace
        ' throws DuplicateNameException.
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Produces a copy of the schema without rows. MyBase.Clone creates the new instance from this
    ''' class's own type, so the CType to DumpRpt_KouhiNasiReportDataSet holds.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' Cloning can replace the tables the new instance built for itself. InitVars therefore
        ' rebinds the clone's fields to the tables it actually holds rather than to ones it no
        ' longer has.
        Dim cln As DumpRpt_KouhiNasiReportDataSet = CType(MyBase.Clone,DumpRpt_KouhiNasiReportDataSet)
        cln.InitVars
        ' The mode lives in a private field of this class, so it is copied by hand.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    ''' <summary>
    ''' Returning False keeps designer-generated code from writing out the Tables collection, since
    ''' every constructor path rebuilds the table itself.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        ' There are no relations to persist, since InitClass defines none.
        Return false
    End Function
    
    ''' <summary>
    ''' Entry point for XML deserialization through the base IXmlSerializable support. It rebuilds
    ''' schema and rows from reader in the same order as the deserialization constructor: typed
    ''' table first, then Merge, then InitVars.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' The reader overload of DetermineSchemaSerializationMode decides from the incoming XML
        ' itself, not from this instance's SchemaSerializationMode field.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties this DataSet, including the table created by InitClass. The typed
            ' table added next is then the only one with that name.
            Me.Reset
            ' ds is a plain DataSet. Reading into it first keeps ReadXml from creating a plain
            ' DataTable under the name the typed table needs.
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ' ReadXml takes schema and rows from the same reader here. The deserialization
            ' constructor, by contrast, takes them from separate entries.
            ds.ReadXml(reader)
            If (Not (ds.Tables("QryForDumpRpt_meisai")) Is Nothing) Then
                ' If the input has no table of this name, nothing is added here. Merge then brings
                ' in any other input tables as plain DataTables, and the typed property returns
                ' Nothing afterwards.
                MyBase.Tables.Add(New QryForDumpRpt_meisaiDataTable(ds.Tables("QryForDumpRpt_meisai")))
            End If
            ' These six assignments overwrite what InitClass set, so after reading, DataSetName,
            ' Namespace and the other settings follow the input XML.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The same order rule as in the deserialization constructor applies: the typed table
            ' goes in first, then Merge adds its columns and rows.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            ' The full rebind runs after Merge, so the column fields point at the columns Merge
            ' created inside the typed table.
            Me.InitVars
        Else
            ' There is no Reset in this branch, so the table InitClass created stays in place and
            ' ReadXml fills it. Without an inline schema the reader has nothing to replace it
            ' with.
            Me.ReadXml(reader)
            ' After a direct ReadXml, InitVars binds the fields to whatever tables and columns the
            ' input defined.
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Supplies the schema object used for XML serialization. GetTypedDataSetSchema and
    ''' GetTypedTableSchema also call it on a fresh instance.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to memory and read back as an XmlSchema object for XML
        ' serialization.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        ' WriteXmlSchema describes the current instance, so columns or tables added at run time
        ' appear in the result alongside the InitClass schema.
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinding is required. After writing, the stream sits at its end and XmlSchema.Read
        ' would find no input.
        stream.Position = 0
        ' Passing Nothing as the validation handler makes a schema error surface as an exception
        ' from XmlSchema.Read rather than through a callback.
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    ''' <summary>
    ''' The parameterless form is the full rebind. Clone, SchemaChanged, ReadXmlSerializable and the
    ''' IncludeSchema branch of the deserialization constructor use it, so both the table field and
    ''' every column field are refreshed.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        ' Binds the table field and also its column fields.
        Me.InitVars(true)
    End Sub
    
    ''' <summary>
    ''' initTable chooses whether the table also rebinds its own 68 column fields after the table
    ''' field is refreshed.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType throws InvalidCastException if a table of this name exists but is a plain
        ' DataTable. If no table of this name exists, the field becomes Nothing and the
        ' QryForDumpRpt_meisai property returns Nothing.
        Me.tableQryForDumpRpt_meisai = CType(MyBase.Tables("QryForDumpRpt_meisai"),QryForDumpRpt_meisaiDataTable)
        ' initTable is False only on the binary deserialization path, where the table has already
        ' bound its own column fields.
        If (initTable = true) Then
            If (Not (Me.tableQryForDumpRpt_meisai) Is Nothing) Then
                ' The Nothing check covers a schema that did not contain this table.
                Me.tableQryForDumpRpt_meisai.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' InitClass is called only on instances whose Tables is still empty, from the default
    ''' constructor and from InitializeDerivedDataSet. It assumes no table of this name exists yet.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        ' Builds the fixed schema: one table, constraints enforced, and the schema included when
        ' serialized.
        Me.DataSetName = "DumpRpt_KouhiNasiReportDataSet"
        Me.Prefix = ""
        ' This namespace is also written into the XML schema and into the fixed namespace
        ' attribute of GetTypedTableSchema. Changing it changes the XML this type produces and
        ' accepts.
        Me.Namespace = "http://tempuri.org/DumpRpt_KouhiNasiReportDataSet.xsd"
        ' InitClass defines no keys or unique constraints on the table. This flag therefore
        ' matters only for constraints a caller adds later or that arrive through Merge. MaxLength
        ' checks apply regardless of it.
        Me.EnforceConstraints = true
        ' The assignment goes through the overridden property and so lands in
        ' _schemaSerializationMode. It restates the value that field already has at declaration.
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The table's public constructor builds all 68 columns itself, so the table is complete
        ' before it joins Tables.
        Me.tableQryForDumpRpt_meisai = New QryForDumpRpt_meisaiDataTable()
        ' The table is added while still inside BeginInit and EndInit, and before the
        ' SchemaChanged handlers exist.
        MyBase.Tables.Add(Me.tableQryForDumpRpt_meisai)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeQryForDumpRpt_meisai() As Boolean
        ' Keeps the designer from persisting the table property, because InitClass recreates the
        ' table.
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals need a rebind, because a removed table would otherwise stay referenced by
        ' the field. Tables added by InitClass, Merge or ReadXml are bound by the InitVars calls
        ' on those paths.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            ' After the table itself is removed, Tables no longer has this name and the field
            ' becomes Nothing, so no column binding runs. After a relation is removed, the same
            ' table is simply rebound.
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Called through XmlSchemaProviderAttribute to describe this type for XML serialization. It
    ''' returns a type holding one xs:any element in the DataSet's namespace. It also registers the
    ''' DataSet's own schema in xs, unless a schema that serializes to the same bytes is already
    ''' present.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance supplies the namespace and the schema, so the result does not depend on
        ' any caller's instance.
        Dim ds As DumpRpt_KouhiNasiReportDataSet = New DumpRpt_KouhiNasiReportDataSet()
        ' This type object is the return value on both exits. Only xs differs, depending on
        ' whether a matching schema was found.
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        ' The wildcard's namespace comes from the fresh instance, so it equals the Namespace that
        ' InitClass sets.
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        ' The schema is produced by serializing the fresh instance's schema and parsing it back,
        ' as GetSchemaSerializable does.
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' A comparison is needed only when xs already holds schemas for this target namespace.
        ' Otherwise the schema is simply added below.
        If xs.Contains(dsSchema.TargetNamespace) Then
            ' Two memory streams hold the byte forms being compared. s1 is written once and s2 is
            ' reused for every candidate.
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                ' schema holds each candidate in turn and is replaced on every pass of the loop
                ' below.
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                ' The new schema is written once into s1. Each schema already in xs is written
                ' into s2 for the comparison.
                dsSchema.Write(s1)
                ' xs.Schemas(namespace) returns only the schemas whose target namespace equals
                ' this DataSet's. Schemas for other namespaces are never compared.
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    ' The collection yields Object, so each item is cast back to XmlSchema before
                    ' it is written.
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' s2 is emptied first, so a shorter schema does not leave bytes from the
                    ' previous one behind.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Equal length is checked first, so most differing schemas skip the byte loop.
                    ' For example, 2,048 bytes against 2,050 bytes is rejected without reading
                    ' either stream.
                    If (s1.Length = s2.Length) Then
                        ' Both streams are rewound, because writing left each of them at its end.
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Reads both streams in step and stops at the first unequal pair of bytes
                        ' or at the end of s1. The empty loop body is deliberate, since all the
                        ' work happens in the condition.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' Reaching the end of s1 is taken as a match. The schema already in xs is
                        ' then reused rather than added a second time for the same namespace.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The Finally block closes both streams on every path, including the early Return
                ' inside the loop.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when no schema for this namespace matched. Afterwards xs holds the schema that
        ' the returned type's xs:any refers to.
        xs.Add(dsSchema)
        ' Reached either when xs had no schema for this namespace or when none of them matched
        ' byte for byte. In both cases the schema has just been added.
        Return type
    End Function
    
    ''' <summary>
    ''' Signature of the four typed row events. e carries the row, already cast to
    ''' QryForDumpRpt_meisaiRow, and the DataRowAction.
    ''' </summary>
    Public Delegate Sub QryForDumpRpt_meisaiRowChangeEventHandler(ByVal sender As Object, ByVal e As QryForDumpRpt_meisaiRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class QryForDumpRpt_meisaiDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Cached column references used by the typed accessors. InitClass creates them, and
        ''' InitVars re-reads them by name after cloning or deserialization.
        ''' </summary>
        Private columnボリューム通し番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Second and last of the two leading Integer columns, at Columns index 1. Like ボリューム通し番号
        ''' it has no MaxLength.
        ''' </summary>
        Private columnレセプト通し番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' First String column, at Columns index 2. From here to 食事療養標準負担額日数3 at index 66, every
        ''' column is String with MaxLength 50.
        ''' </summary>
        Private column医療機関コード As Global.System.Data.DataColumn
        
        Private column医療機関名称 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Columns index 4. The value is plain text, so no date type or format is enforced and any
        ''' string of up to 50 characters is accepted.
        ''' </summary>
        Private column請求年月 As Global.System.Data.DataColumn
        
        Private column患者番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Columns index 6. Held as text like 請求年月, so comparing the two is a string comparison,
        ''' not a date comparison.
        ''' </summary>
        Private column診療年月 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Columns index 7, text.
        ''' </summary>
        Private column県番号 As Global.System.Data.DataColumn
        
        Private column提出先 As Global.System.Data.DataColumn
        
        Private column用紙種別 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Columns index 10. Like the other text columns it can hold DBNull independently of its
        ''' neighbours.
        ''' </summary>
        Private column患者氏名 As Global.System.Data.DataColumn
        
        Private column患者性別 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Columns index 12. Text with no date validation, so any string of up to 50 characters is
        ''' stored as given.
        ''' </summary>
        Private column患者生年月日 As Global.System.Data.DataColumn
        
        Private column特記事項 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Start of a three-column group at Columns indexes 14 to 16. The 老人保険, 公費1 and 公費2 groups
        ''' repeat the same pattern of three identifiers.
        ''' </summary>
        Private column主保険保険者番号 As Global.System.Data.DataColumn
        
        Private column主保険法別番号 As Global.System.Data.DataColumn
        
        Private column主保険被保険者番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Columns index 17. Held as text, so a ratio must be converted before it is used in
        ''' arithmetic.
        ''' </summary>
        Private column給付割合 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Start of the 老人保険 group at Columns indexes 18 to 20.
        ''' </summary>
        Private column老人保険負担者番号 As Global.System.Data.DataColumn
        
        Private column老人保険法別番号 As Global.System.Data.DataColumn
        
        Private column老人保険受給者番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Start of the 公費1 group at Columns indexes 21 to 23.
        ''' </summary>
        Private column公費1保険者番号 As Global.System.Data.DataColumn
        
        Private column公費1法別番号 As Global.System.Data.DataColumn
        
        Private column公費1被保険者番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Start of the 公費2 group at Columns indexes 24 to 26.
        ''' </summary>
        Private column公費2保険者番号 As Global.System.Data.DataColumn
        
        Private column公費2法別番号 As Global.System.Data.DataColumn
        
        Private column公費2被保険者番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' From here on, day counts, points and amounts are declared as String columns, not numeric
        ''' ones.
        ''' </summary>
        Private column主保険診療実日数fromHO As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Columns index 28. It pairs with 主保険診療実日数fromHO at index 27 as separate columns, and
        ''' neither is derived from the other here.
        ''' </summary>
        Private column主保険診療実日数fromRO As Global.System.Data.DataColumn
        
        Private column公費1診療実日数 As Global.System.Data.DataColumn
        
        Private column公費2診療実日数 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Start of the point columns at Columns indexes 31 to 35, which end with 総請求点.
        ''' </summary>
        Private column主保険分請求点fromHO As Global.System.Data.DataColumn
        
        Private column主保険分請求点fromRO As Global.System.Data.DataColumn
        
        Private column公費1分請求点 As Global.System.Data.DataColumn
        
        Private column公費2分請求点 As Global.System.Data.DataColumn
        
        Private column総請求点 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' The fromHO suffixes run _12 to _15 at indexes 36 to 39, while the fromRO group below
        ''' stops at _14 (indexes 40 to 42). The two groups have four and three members.
        ''' </summary>
        Private column一部負担金fromHO_12 As Global.System.Data.DataColumn
        
        Private column一部負担金fromHO_13 As Global.System.Data.DataColumn
        
        Private column一部負担金fromHO_14 As Global.System.Data.DataColumn
        
        Private column一部負担金fromHO_15 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' fromRO group, Columns indexes 40 to 42, three columns.
        ''' </summary>
        Private column一部負担金fromRO_12 As Global.System.Data.DataColumn
        
        Private column一部負担金fromRO_13 As Global.System.Data.DataColumn
        
        Private column一部負担金fromRO_14 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' 公費1 KO group, Columns indexes 43 to 45. 公費2 repeats the same suffixes at indexes 46 to
        ''' 48.
        ''' </summary>
        Private column公費1分一部負担金KO_7 As Global.System.Data.DataColumn
        
        Private column公費1分一部負担金KO_8 As Global.System.Data.DataColumn
        
        Private column公費1分一部負担金KO_9 As Global.System.Data.DataColumn
        
        Private column公費2分一部負担金KO_7 As Global.System.Data.DataColumn
        
        Private column公費2分一部負担金KO_8 As Global.System.Data.DataColumn
        
        Private column公費2分一部負担金KO_9 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Day-count group at Columns indexes 49 to 52: 主保険 from HO and RO, then 公費1 and 公費2.
        ''' </summary>
        Private column主保険分食事療養日数fromHO As Global.System.Data.DataColumn
        
        Private column主保険分食事療養日数fromRO As Global.System.Data.DataColumn
        
        Private column公費1分食事療養日数 As Global.System.Data.DataColumn
        
        Private column公費2分食事療養日数 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Yen-amount group at Columns indexes 53 to 56, in the same order as the day-count group
        ''' above.
        ''' </summary>
        Private column主保険分食事療養請求円fromHO As Global.System.Data.DataColumn
        
        Private column主保険分食事療養請求円fromRO As Global.System.Data.DataColumn
        
        Private column公費1分食事療養請求円 As Global.System.Data.DataColumn
        
        Private column公費2分食事療養請求円 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Columns index 57, the last single column before the three 食事療養標準負担額 groups.
        ''' </summary>
        Private column職務上の事由 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Three parallel groups numbered 1 to 3, each holding 負担区分, an amount and a day count.
        ''' AddQryForDumpRpt_meisaiRow takes them in that interleaved order.
        ''' </summary>
        Private column食事療養標準負担額負担区分1 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額1 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額日数1 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額負担区分2 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額2 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額日数2 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額負担区分3 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額3 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額日数3 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Columns index 67, the last column and the third Integer one. Its value is the final
        ''' argument of AddQryForDumpRpt_meisaiRow.
        ''' </summary>
        Private column外在入フラグ As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Public constructor, used directly, by the DataSet's InitClass and by CreateInstance.
        ''' Each call builds the complete 68-column schema.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            ' The base constructor creates an unnamed, column-less table. The name and columns are
            ' supplied below.
            MyBase.New
            ' The DataSet, InitVars and Merge all find this table by the name
            ' QryForDumpRpt_meisai.
            Me.TableName = "QryForDumpRpt_meisai"
            ' BeginInit and EndInit bracket the column setup, as the DataSet does for its own
            ' schema.
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Builds an empty typed table from a plain one. It copies table settings but no columns or
        ''' rows, and is used just before a Merge that supplies both. The table passed in must
        ''' belong to a DataSet, because its settings are compared with that DataSet's.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            ' This constructor calls no InitClass, so the new table starts with no columns. Every
            ' column field stays Nothing until InitVars runs after the Merge.
            MyBase.New
            ' Copying TableName is what lets the later Merge match this empty typed table to the
            ' incoming one by name.
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only where the source table overrides
            ' its DataSet. Otherwise the typed table keeps inheriting them from the DataSet it
            ' joins.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                ' Copied only on a mismatch, so a table that already agrees with its DataSet keeps
                ' following the DataSet's CaseSensitive.
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string form, for example "ja-JP" against "ja-JP". Two
            ' equal cultures therefore count as the same even when they are different objects.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                ' As with Locale, a Namespace equal to the DataSet's is not copied, so the typed
                ' table keeps inheriting it.
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied unconditionally, because a DataTable does not
            ' inherit them from its DataSet.
            Me.Prefix = table.Prefix
            ' MinimumCapacity is a sizing hint for row storage. It does not limit how many rows
            ' the table can hold.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' Deserialization constructor for a table serialized on its own or as part of a binary
        ''' DataSet payload.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            ' The base restores columns and rows from the stream. InitVars then binds the column
            ' fields by name.
            MyBase.New(info, context)
            ' If the stream lacks a column of one of the 68 names, that field stays Nothing and
            ' the matching row property fails when used.
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ボリューム通し番号Column() As Global.System.Data.DataColumn
            Get
                ' Returns the cached column. This is Nothing if InitVars found no column of this
                ' name.
                Return Me.columnボリューム通し番号
            End Get
        End Property
        
        ''' <summary>
        ''' Columns index 1. The returned DataColumn can be passed to row(column), Select and
        ''' DataView code that needs the column object rather than its name.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property レセプト通し番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnレセプト通し番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 医療機関コードColumn() As Global.System.Data.DataColumn
            Get
                ' Columns index 2, the first String column. Its MaxLength of 50 can be read from
                ' the returned column.
                Return Me.column医療機関コード
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 医療機関名称Column() As Global.System.Data.DataColumn
            Get
                Return Me.column医療機関名称
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 請求年月Column() As Global.System.Data.DataColumn
            Get
                Return Me.column請求年月
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 患者番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column患者番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 診療年月Column() As Global.System.Data.DataColumn
            Get
                Return Me.column診療年月
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 県番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column県番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 提出先Column() As Global.System.Data.DataColumn
            Get
                Return Me.column提出先
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 用紙種別Column() As Global.System.Data.DataColumn
            Get
                Return Me.column用紙種別
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 患者氏名Column() As Global.System.Data.DataColumn
            Get
                Return Me.column患者氏名
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 患者性別Column() As Global.System.Data.DataColumn
            Get
                Return Me.column患者性別
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 患者生年月日Column() As Global.System.Data.DataColumn
            Get
                Return Me.column患者生年月日
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 特記事項Column() As Global.System.Data.DataColumn
            Get
                Return Me.column特記事項
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険保険者番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険保険者番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険法別番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険法別番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険被保険者番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険被保険者番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 給付割合Column() As Global.System.Data.DataColumn
            Get
                Return Me.column給付割合
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 老人保険負担者番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column老人保険負担者番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 老人保険法別番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column老人保険法別番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 老人保険受給者番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column老人保険受給者番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1保険者番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1保険者番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1法別番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1法別番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1被保険者番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1被保険者番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2保険者番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2保険者番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2法別番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2法別番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2被保険者番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2被保険者番号
            End Get
        End Property
        
        ''' <summary>
        ''' Columns index 27. The returned column's DataType is String, so numeric formatting must
        ''' be applied by the reader of the value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険診療実日数fromHOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険診療実日数fromHO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険診療実日数fromROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険診療実日数fromRO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1診療実日数Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1診療実日数
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2診療実日数Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2診療実日数
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険分請求点fromHOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険分請求点fromHO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険分請求点fromROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険分請求点fromRO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1分請求点Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1分請求点
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2分請求点Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2分請求点
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 総請求点Column() As Global.System.Data.DataColumn
            Get
                ' Columns index 35. The column is stored, not an expression column, since
                ' InitClass passes Nothing as its expression.
                Return Me.column総請求点
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 一部負担金fromHO_12Column() As Global.System.Data.DataColumn
            Get
                Return Me.column一部負担金fromHO_12
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 一部負担金fromHO_13Column() As Global.System.Data.DataColumn
            Get
                Return Me.column一部負担金fromHO_13
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 一部負担金fromHO_14Column() As Global.System.Data.DataColumn
            Get
                Return Me.column一部負担金fromHO_14
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 一部負担金fromHO_15Column() As Global.System.Data.DataColumn
            Get
                Return Me.column一部負担金fromHO_15
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 一部負担金fromRO_12Column() As Global.System.Data.DataColumn
            Get
                Return Me.column一部負担金fromRO_12
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 一部負担金fromRO_13Column() As Global.System.Data.DataColumn
            Get
                Return Me.column一部負担金fromRO_13
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 一部負担金fromRO_14Column() As Global.System.Data.DataColumn
            Get
                Return Me.column一部負担金fromRO_14
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1分一部負担金KO_7Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1分一部負担金KO_7
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1分一部負担金KO_8Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1分一部負担金KO_8
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1分一部負担金KO_9Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1分一部負担金KO_9
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2分一部負担金KO_7Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2分一部負担金KO_7
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2分一部負担金KO_8Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2分一部負担金KO_8
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2分一部負担金KO_9Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2分一部負担金KO_9
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険分食事療養日数fromHOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険分食事療養日数fromHO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険分食事療養日数fromROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険分食事療養日数fromRO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1分食事療養日数Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1分食事療養日数
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2分食事療養日数Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2分食事療養日数
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険分食事療養請求円fromHOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険分食事療養請求円fromHO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 主保険分食事療養請求円fromROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column主保険分食事療養請求円fromRO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費1分食事療養請求円Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費1分食事療養請求円
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 公費2分食事療養請求円Column() As Global.System.Data.DataColumn
            Get
                Return Me.column公費2分食事療養請求円
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 職務上の事由Column() As Global.System.Data.DataColumn
            Get
                Return Me.column職務上の事由
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 食事療養標準負担額負担区分1Column() As Global.System.Data.DataColumn
            Get
                Return Me.column食事療養標準負担額負担区分1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 食事療養標準負担額1Column() As Global.System.Data.DataColumn
            Get
                Return Me.column食事療養標準負担額1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 食事療養標準負担額日数1Column() As Global.System.Data.DataColumn
            Get
                Return Me.column食事療養標準負担額日数1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 食事療養標準負担額負担区分2Column() As Global.System.Data.DataColumn
            Get
                Return Me.column食事療養標準負担額負担区分2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 食事療養標準負担額2Column() As Global.System.Data.DataColumn
            Get
                Return Me.column食事療養標準負担額2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 食事療養標準負担額日数2Column() As Global.System.Data.DataColumn
            Get
                Return Me.column食事療養標準負担額日数2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 食事療養標準負担額負担区分3Column() As Global.System.Data.DataColumn
            Get
                Return Me.column食事療養標準負担額負担区分3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 食事療養標準負担額3Column() As Global.System.Data.DataColumn
            Get
                Return Me.column食事療養標準負担額3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 食事療養標準負担額日数3Column() As Global.System.Data.DataColumn
            Get
                Return Me.column食事療養標準負担額日数3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 外在入フラグColumn() As Global.System.Data.DataColumn
            Get
                ' Columns index 67. DataType is Integer, so filtering on it in a DataView uses
                ' numeric comparison.
                Return Me.column外在入フラグ
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                ' Same as Rows.Count, so rows that are deleted but not yet accepted still count.
                ' For example, 5 rows with 1 deleted still give 5.
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As QryForDumpRpt_meisaiRow
            Get
                ' Throws IndexOutOfRangeException outside 0 to Count - 1. The cast holds because
                ' NewRowFromBuilder creates only typed rows.
                Return CType(Me.Rows(index),QryForDumpRpt_meisaiRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Each typed event is raised after the matching base DataTable event, with the row already
        ''' cast.
        ''' </summary>
        Public Event QryForDumpRpt_meisaiRowChanging As QryForDumpRpt_meisaiRowChangeEventHandler
        
        ''' <summary>
        ''' Raised by OnRowChanged, after the plain RowChanged event, for every action the base
        ''' reports.
        ''' </summary>
        Public Event QryForDumpRpt_meisaiRowChanged As QryForDumpRpt_meisaiRowChangeEventHandler
        
        ''' <summary>
        ''' Raised by OnRowDeleting before the row is marked deleted, so handlers can still read its
        ''' values.
        ''' </summary>
        Public Event QryForDumpRpt_meisaiRowDeleting As QryForDumpRpt_meisaiRowChangeEventHandler
        
        ''' <summary>
        ''' Raised by OnRowDeleted after the row is marked deleted.
        ''' </summary>
        Public Event QryForDumpRpt_meisaiRowDeleted As QryForDumpRpt_meisaiRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddQryForDumpRpt_meisaiRow(ByVal row As QryForDumpRpt_meisaiRow)
            ' row must come from NewRow or NewQryForDumpRpt_meisaiRow of this table. Adding a row
            ' that already belongs to a table throws ArgumentException.
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Builds, fills and adds a row in one call and returns it already attached to this table.
        ''' The parameter names and order mirror InitClass column by column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddQryForDumpRpt_meisaiRow( _
                    ByVal ボリューム通し番号 As Integer,  _
                    ByVal レセプト通し番号 As Integer,  _
                    ByVal 医療機関コード As String,  _
                    ByVal 医療機関名称 As String,  _
                    ByVal 請求年月 As String,  _
                    ByVal 患者番号 As String,  _
                    ByVal 診療年月 As String,  _
                    ByVal 県番号 As String,  _
                    ByVal 提出先 As String,  _
                    ByVal 用紙種別 As String,  _
                    ByVal 患者氏名 As String,  _
                    ByVal 患者性別 As String,  _
                    ByVal 患者生年月日 As String,  _
                    ByVal 特記事項 As String,  _
                    ByVal 主保険保険者番号 As String,  _
                    ByVal 主保険法別番号 As String,  _
                    ByVal 主保険被保険者番号 As String,  _
                    ByVal 給付割合 As String,  _
                    ByVal 老人保険負担者番号 As String,  _
                    ByVal 老人保険法別番号 As String,  _
                    ByVal 老人保険受給者番号 As String,  _
                    ByVal 公費1保険者番号 As String,  _
                    ByVal 公費1法別番号 As String,  _
                    ByVal 公費1被保険者番号 As String,  _
                    ByVal 公費2保険者番号 As String,  _
                    ByVal 公費2法別番号 As String,  _
                    ByVal 公費2被保険者番号 As String,  _
                    ByVal 主保険診療実日数fromHO As String,  _
                    ByVal 主保険診療実日数fromRO As String,  _
                    ByVal 公費1診療実日数 As String,  _
                    ByVal 公費2診療実日数 As String,  _
                    ByVal 主保険分請求点fromHO As String,  _
                    ByVal 主保険分請求点fromRO As String,  _
                    ByVal 公費1分請求点 As String,  _
                    ByVal 公費2分請求点 As String,  _
                    ByVal 総請求点 As String,  _
                    ByVal 一部負担金fromHO_12 As String,  _
                    ByVal 一部負担金fromHO_13 As String,  _
                    ByVal 一部負担金fromHO_14 As String,  _
                    ByVal 一部負担金fromHO_15 As String,  _
                    ByVal 一部負担金fromRO_12 As String,  _
                    ByVal 一部負担金fromRO_13 As String,  _
                    ByVal 一部負担金fromRO_14 As String,  _
                    ByVal 公費1分一部負担金KO_7 As String,  _
                    ByVal 公費1分一部負担金KO_8 As String,  _
                    ByVal 公費1分一部負担金KO_9 As String,  _
                    ByVal 公費2分一部負担金KO_7 As String,  _
                    ByVal 公費2分一部負担金KO_8 As String,  _
                    ByVal 公費2分一部負担金KO_9 As String,  _
                    ByVal 主保険分食事療養日数fromHO As String,  _
                    ByVal 主保険分食事療養日数fromRO As String,  _
                    ByVal 公費1分食事療養日数 As String,  _
                    ByVal 公費2分食事療養日数 As String,  _
                    ByVal 主保険分食事療養請求円fromHO As String,  _
                    ByVal 主保険分食事療養請求円fromRO As String,  _
                    ByVal 公費1分食事療養請求円 As String,  _
                    ByVal 公費2分食事療養請求円 As String,  _
                    ByVal 職務上の事由 As String,  _
                    ByVal 食事療養標準負担額負担区分1 As String,  _
                    ByVal 食事療養標準負担額1 As String,  _
                    ByVal 食事療養標準負担額日数1 As String,  _
                    ByVal 食事療養標準負担額負担区分2 As String,  _
                    ByVal 食事療養標準負担額2 As String,  _
                    ByVal 食事療養標準負担額日数2 As String,  _
                    ByVal 食事療養標準負担額負担区分3 As String,  _
                    ByVal 食事療養標準負担額3 As String,  _
                    ByVal 食事療養標準負担額日数3 As String,  _
                    ByVal 外在入フラグ As Integer) As QryForDumpRpt_meisaiRow
            ' NewRow returns a typed row because NewRowFromBuilder is overridden, so this CType
            ' does not fail.
            Dim rowQryForDumpRpt_meisaiRow As QryForDumpRpt_meisaiRow = CType(Me.NewRow,QryForDumpRpt_meisaiRow)
            ' Values are assigned by position, so this list must follow the Columns.Add order in
            ' InitClass exactly. There are 68 values: Integer at positions 1, 2 and 68, String
            ' everywhere else. Swapping two String arguments gives no error but puts each value in
            ' the other column.
            Dim columnValuesArray() As Object = New Object() {ボリューム通し番号, レセプト通し番号, 医療機関コード, 医療機関名称, 請求年月, 患者番号, 診療年月, 県番号, 提出先, 用紙種別, 患者氏名, 患者性別, 患者生年月日, 特記事項, 主保険保険者番号, 主保険法別番号, 主保険被保険者番号, 給付割合, 老人保険負担者番号, 老人保険法別番号, 老人保険受給者番号, 公費1保険者番号, 公費1法別番号, 公費1被保険者番号, 公費2保険者番号, 公費2法別番号, 公費2被保険者番号, 主保険診療実日数fromHO, 主保険診療実日数fromRO, 公費1診療実日数, 公費2診療実日数, 主保険分請求点fromHO, 主保険分請求点fromRO, 公費1分請求点, 公費2分請求点, 総請求点, 一部負担金fromHO_12, 一部負担金fromHO_13, 一部負担金fromHO_14, 一部負担金fromHO_15, 一部負担金fromRO_12, 一部負担金fromRO_13, 一部負担金fromRO_14, 公費1分一部負担金KO_7, 公費1分一部負担金KO_8, 公費1分一部負担金KO_9, 公費2分一部負担金KO_7, 公費2分一部負担金KO_8, 公費2分一部負担金KO_9, 主保険分食事療養日数fromHO, 主保険分食事療養日数fromRO, 公費1分食事療養日数, 公費2分食事療養日数, 主保険分食事療養請求円fromHO, 主保険分食事療養請求円fromRO, 公費1分食事療養請求円, 公費2分食事療養請求円, 職務上の事由, 食事療養標準負担額負担区分1, 食事療養標準負担額1, 食事療養標準負担額日数1, 食事療養標準負担額負担区分2, 食事療養標準負担額2, 食事療養標準負担額日数2, 食事療養標準負担額負担区分3, 食事療養標準負担額3, 食事療養標準負担額日数3, 外在入フラグ}
            ' Assigning ItemArray converts each value to its column type and enforces MaxLength.
            ' If any value is refused, an exception is thrown here and the row is never added to
            ' Rows.
            rowQryForDumpRpt_meisaiRow.ItemArray = columnValuesArray
            ' Adding raises RowChanging and RowChanged with action Add, and through them the typed
            ' events.
            Me.Rows.Add(rowQryForDumpRpt_meisaiRow)
            ' The row returned here is the one now in Rows, so changing its properties changes the
            ' table's data directly.
            Return rowQryForDumpRpt_meisaiRow
        End Function
        
        ''' <summary>
        ''' Enumeration walks Rows in index order, including rows marked deleted but not yet
        ''' accepted. Reading values from those rows throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            ' Yields the rows as Object, so callers must cast each one to QryForDumpRpt_meisaiRow.
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The base clone has its own columns. InitVars rebinds the fields to them instead of
            ' to this table's columns.
            Dim cln As QryForDumpRpt_meisaiDataTable = CType(MyBase.Clone,QryForDumpRpt_meisaiDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' Lets base operations such as Clone and Copy create this typed class rather than a
            ' plain DataTable.
            Return New QryForDumpRpt_meisaiDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' Every column is looked up by name. A column missing from a deserialized schema
            ' leaves its field Nothing, and the matching row property then fails when used.
            Me.columnボリューム通し番号 = MyBase.Columns("ボリューム通し番号")
            ' Columns(name) looks up by name, not by position. The binding therefore still works
            ' if a deserialized schema lists the columns in another order, as long as the names
            ' match.
            Me.columnレセプト通し番号 = MyBase.Columns("レセプト通し番号")
            Me.column医療機関コード = MyBase.Columns("医療機関コード")
            Me.column医療機関名称 = MyBase.Columns("医療機関名称")
            Me.column請求年月 = MyBase.Columns("請求年月")
            Me.column患者番号 = MyBase.Columns("患者番号")
            Me.column診療年月 = MyBase.Columns("診療年月")
            Me.column県番号 = MyBase.Columns("県番号")
            Me.column提出先 = MyBase.Columns("提出先")
            Me.column用紙種別 = MyBase.Columns("用紙種別")
            Me.column患者氏名 = MyBase.Columns("患者氏名")
            Me.column患者性別 = MyBase.Columns("患者性別")
            Me.column患者生年月日 = MyBase.Columns("患者生年月日")
            Me.column特記事項 = MyBase.Columns("特記事項")
            Me.column主保険保険者番号 = MyBase.Columns("主保険保険者番号")
            Me.column主保険法別番号 = MyBase.Columns("主保険法別番号")
            Me.column主保険被保険者番号 = MyBase.Columns("主保険被保険者番号")
            Me.column給付割合 = MyBase.Columns("給付割合")
            Me.column老人保険負担者番号 = MyBase.Columns("老人保険負担者番号")
            Me.column老人保険法別番号 = MyBase.Columns("老人保険法別番号")
            Me.column老人保険受給者番号 = MyBase.Columns("老人保険受給者番号")
            Me.column公費1保険者番号 = MyBase.Columns("公費1保険者番号")
            Me.column公費1法別番号 = MyBase.Columns("公費1法別番号")
            Me.column公費1被保険者番号 = MyBase.Columns("公費1被保険者番号")
            Me.column公費2保険者番号 = MyBase.Columns("公費2保険者番号")
            Me.column公費2法別番号 = MyBase.Columns("公費2法別番号")
            Me.column公費2被保険者番号 = MyBase.Columns("公費2被保険者番号")
            Me.column主保険診療実日数fromHO = MyBase.Columns("主保険診療実日数fromHO")
            Me.column主保険診療実日数fromRO = MyBase.Columns("主保険診療実日数fromRO")
            Me.column公費1診療実日数 = MyBase.Columns("公費1診療実日数")
            Me.column公費2診療実日数 = MyBase.Columns("公費2診療実日数")
            Me.column主保険分請求点fromHO = MyBase.Columns("主保険分請求点fromHO")
            Me.column主保険分請求点fromRO = MyBase.Columns("主保険分請求点fromRO")
            Me.column公費1分請求点 = MyBase.Columns("公費1分請求点")
            Me.column公費2分請求点 = MyBase.Columns("公費2分請求点")
            Me.column総請求点 = MyBase.Columns("総請求点")
            Me.column一部負担金fromHO_12 = MyBase.Columns("一部負担金fromHO_12")
            Me.column一部負担金fromHO_13 = MyBase.Columns("一部負担金fromHO_13")
            Me.column一部負担金fromHO_14 = MyBase.Columns("一部負担金fromHO_14")
            Me.column一部負担金fromHO_15 = MyBase.Columns("一部負担金fromHO_15")
            Me.column一部負担金fromRO_12 = MyBase.Columns("一部負担金fromRO_12")
            Me.column一部負担金fromRO_13 = MyBase.Columns("一部負担金fromRO_13")
            Me.column一部負担金fromRO_14 = MyBase.Columns("一部負担金fromRO_14")
            Me.column公費1分一部負担金KO_7 = MyBase.Columns("公費1分一部負担金KO_7")
            Me.column公費1分一部負担金KO_8 = MyBase.Columns("公費1分一部負担金KO_8")
            Me.column公費1分一部負担金KO_9 = MyBase.Columns("公費1分一部負担金KO_9")
            Me.column公費2分一部負担金KO_7 = MyBase.Columns("公費2分一部負担金KO_7")
            Me.column公費2分一部負担金KO_8 = MyBase.Columns("公費2分一部負担金KO_8")
            Me.column公費2分一部負担金KO_9 = MyBase.Columns("公費2分一部負担金KO_9")
            Me.column主保険分食事療養日数fromHO = MyBase.Columns("主保険分食事療養日数fromHO")
            Me.column主保険分食事療養日数fromRO = MyBase.Columns("主保険分食事療養日数fromRO")
            Me.column公費1分食事療養日数 = MyBase.Columns("公費1分食事療養日数")
            Me.column公費2分食事療養日数 = MyBase.Columns("公費2分食事療養日数")
            Me.column主保険分食事療養請求円fromHO = MyBase.Columns("主保険分食事療養請求円fromHO")
            Me.column主保険分食事療養請求円fromRO = MyBase.Columns("主保険分食事療養請求円fromRO")
            Me.column公費1分食事療養請求円 = MyBase.Columns("公費1分食事療養請求円")
            Me.column公費2分食事療養請求円 = MyBase.Columns("公費2分食事療養請求円")
            Me.column職務上の事由 = MyBase.Columns("職務上の事由")
            Me.column食事療養標準負担額負担区分1 = MyBase.Columns("食事療養標準負担額負担区分1")
            Me.column食事療養標準負担額1 = MyBase.Columns("食事療養標準負担額1")
            Me.column食事療養標準負担額日数1 = MyBase.Columns("食事療養標準負担額日数1")
            Me.column食事療養標準負担額負担区分2 = MyBase.Columns("食事療養標準負担額負担区分2")
            Me.column食事療養標準負担額2 = MyBase.Columns("食事療養標準負担額2")
            Me.column食事療養標準負担額日数2 = MyBase.Columns("食事療養標準負担額日数2")
            Me.column食事療養標準負担額負担区分3 = MyBase.Columns("食事療養標準負担額負担区分3")
            Me.column食事療養標準負担額3 = MyBase.Columns("食事療養標準負担額3")
            Me.column食事療養標準負担額日数3 = MyBase.Columns("食事療養標準負担額日数3")
            ' This is the last of the 68 lookups. A column added in InitClass also needs a line
            ' here, or its field keeps pointing at the old column after Clone or deserialization.
            Me.column外在入フラグ = MyBase.Columns("外在入フラグ")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' Columns are added in the order AddQryForDumpRpt_meisaiRow passes its values.
            ' Inserting, removing or reordering a column means changing that method's parameter
            ' list and value array the same way. The day counts, points and yen amounts are String
            ' columns, so they compare as text: "10" sorts before "9", and "1,200" is not a number
            ' until the reader converts it.
            Me.columnボリューム通し番号 = New Global.System.Data.DataColumn("ボリューム通し番号", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnボリューム通し番号)
            ' The constructor arguments are name, data type, expression and mapping. Nothing for
            ' the expression makes each column store its own value, and MappingType.Element writes
            ' each value as a child XML element.
            Me.columnレセプト通し番号 = New Global.System.Data.DataColumn("レセプト通し番号", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnレセプト通し番号)
            ' The first String column. Every column added from here up to 食事療養標準負担額日数3 is String.
            Me.column医療機関コード = New Global.System.Data.DataColumn("医療機関コード", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column医療機関コード)
            Me.column医療機関名称 = New Global.System.Data.DataColumn("医療機関名称", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column医療機関名称)
            Me.column請求年月 = New Global.System.Data.DataColumn("請求年月", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column請求年月)
            Me.column患者番号 = New Global.System.Data.DataColumn("患者番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column患者番号)
            Me.column診療年月 = New Global.System.Data.DataColumn("診療年月", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column診療年月)
            Me.column県番号 = New Global.System.Data.DataColumn("県番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column県番号)
            Me.column提出先 = New Global.System.Data.DataColumn("提出先", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column提出先)
            Me.column用紙種別 = New Global.System.Data.DataColumn("用紙種別", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column用紙種別)
            Me.column患者氏名 = New Global.System.Data.DataColumn("患者氏名", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column患者氏名)
            Me.column患者性別 = New Global.System.Data.DataColumn("患者性別", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column患者性別)
            Me.column患者生年月日 = New Global.System.Data.DataColumn("患者生年月日", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column患者生年月日)
            Me.column特記事項 = New Global.System.Data.DataColumn("特記事項", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column特記事項)
            Me.column主保険保険者番号 = New Global.System.Data.DataColumn("主保険保険者番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険保険者番号)
            Me.column主保険法別番号 = New Global.System.Data.DataColumn("主保険法別番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険法別番号)
            Me.column主保険被保険者番号 = New Global.System.Data.DataColumn("主保険被保険者番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険被保険者番号)
            Me.column給付割合 = New Global.System.Data.DataColumn("給付割合", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column給付割合)
            Me.column老人保険負担者番号 = New Global.System.Data.DataColumn("老人保険負担者番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column老人保険負担者番号)
            Me.column老人保険法別番号 = New Global.System.Data.DataColumn("老人保険法別番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column老人保険法別番号)
            Me.column老人保険受給者番号 = New Global.System.Data.DataColumn("老人保険受給者番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column老人保険受給者番号)
            Me.column公費1保険者番号 = New Global.System.Data.DataColumn("公費1保険者番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1保険者番号)
            Me.column公費1法別番号 = New Global.System.Data.DataColumn("公費1法別番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1法別番号)
            Me.column公費1被保険者番号 = New Global.System.Data.DataColumn("公費1被保険者番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1被保険者番号)
            Me.column公費2保険者番号 = New Global.System.Data.DataColumn("公費2保険者番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2保険者番号)
            Me.column公費2法別番号 = New Global.System.Data.DataColumn("公費2法別番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2法別番号)
            Me.column公費2被保険者番号 = New Global.System.Data.DataColumn("公費2被保険者番号", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2被保険者番号)
            ' Day counts start here and are String, like the identifiers above, so nothing in this
            ' table checks that they hold digits.
            Me.column主保険診療実日数fromHO = New Global.System.Data.DataColumn("主保険診療実日数fromHO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険診療実日数fromHO)
            Me.column主保険診療実日数fromRO = New Global.System.Data.DataColumn("主保険診療実日数fromRO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険診療実日数fromRO)
            Me.column公費1診療実日数 = New Global.System.Data.DataColumn("公費1診療実日数", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1診療実日数)
            Me.column公費2診療実日数 = New Global.System.Data.DataColumn("公費2診療実日数", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2診療実日数)
            Me.column主保険分請求点fromHO = New Global.System.Data.DataColumn("主保険分請求点fromHO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険分請求点fromHO)
            Me.column主保険分請求点fromRO = New Global.System.Data.DataColumn("主保険分請求点fromRO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険分請求点fromRO)
            Me.column公費1分請求点 = New Global.System.Data.DataColumn("公費1分請求点", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1分請求点)
            Me.column公費2分請求点 = New Global.System.Data.DataColumn("公費2分請求点", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2分請求点)
            ' 総請求点 is an independent column, not an expression over the point columns around it.
            Me.column総請求点 = New Global.System.Data.DataColumn("総請求点", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column総請求点)
            ' The four fromHO columns are added before the three fromRO ones. This order fixes
            ' their Columns indexes 36 to 42.
            Me.column一部負担金fromHO_12 = New Global.System.Data.DataColumn("一部負担金fromHO_12", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromHO_12)
            Me.column一部負担金fromHO_13 = New Global.System.Data.DataColumn("一部負担金fromHO_13", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromHO_13)
            Me.column一部負担金fromHO_14 = New Global.System.Data.DataColumn("一部負担金fromHO_14", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromHO_14)
            Me.column一部負担金fromHO_15 = New Global.System.Data.DataColumn("一部負担金fromHO_15", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromHO_15)
            Me.column一部負担金fromRO_12 = New Global.System.Data.DataColumn("一部負担金fromRO_12", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromRO_12)
            Me.column一部負担金fromRO_13 = New Global.System.Data.DataColumn("一部負担金fromRO_13", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromRO_13)
            Me.column一部負担金fromRO_14 = New Global.System.Data.DataColumn("一部負担金fromRO_14", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromRO_14)
            Me.column公費1分一部負担金KO_7 = New Global.System.Data.DataColumn("公費1分一部負担金KO_7", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1分一部負担金KO_7)
            Me.column公費1分一部負担金KO_8 = New Global.System.Data.DataColumn("公費1分一部負担金KO_8", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1分一部負担金KO_8)
            Me.column公費1分一部負担金KO_9 = New Global.System.Data.DataColumn("公費1分一部負担金KO_9", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1分一部負担金KO_9)
            Me.column公費2分一部負担金KO_7 = New Global.System.Data.DataColumn("公費2分一部負担金KO_7", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2分一部負担金KO_7)
            Me.column公費2分一部負担金KO_8 = New Global.System.Data.DataColumn("公費2分一部負担金KO_8", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2分一部負担金KO_8)
            Me.column公費2分一部負担金KO_9 = New Global.System.Data.DataColumn("公費2分一部負担金KO_9", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2分一部負担金KO_9)
            Me.column主保険分食事療養日数fromHO = New Global.System.Data.DataColumn("主保険分食事療養日数fromHO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険分食事療養日数fromHO)
            Me.column主保険分食事療養日数fromRO = New Global.System.Data.DataColumn("主保険分食事療養日数fromRO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険分食事療養日数fromRO)
            Me.column公費1分食事療養日数 = New Global.System.Data.DataColumn("公費1分食事療養日数", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1分食事療養日数)
            Me.column公費2分食事療養日数 = New Global.System.Data.DataColumn("公費2分食事療養日数", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2分食事療養日数)
            Me.column主保険分食事療養請求円fromHO = New Global.System.Data.DataColumn("主保険分食事療養請求円fromHO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険分食事療養請求円fromHO)
            Me.column主保険分食事療養請求円fromRO = New Global.System.Data.DataColumn("主保険分食事療養請求円fromRO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column主保険分食事療養請求円fromRO)
            Me.column公費1分食事療養請求円 = New Global.System.Data.DataColumn("公費1分食事療養請求円", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費1分食事療養請求円)
            Me.column公費2分食事療養請求円 = New Global.System.Data.DataColumn("公費2分食事療養請求円", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column公費2分食事療養請求円)
            Me.column職務上の事由 = New Global.System.Data.DataColumn("職務上の事由", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column職務上の事由)
            ' The three 食事療養標準負担額 groups are added group by group: 負担区分, amount, day count. Each
            ' Columns index is therefore 58 plus three times the group offset plus the position
            ' inside the group.
            Me.column食事療養標準負担額負担区分1 = New Global.System.Data.DataColumn("食事療養標準負担額負担区分1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column食事療養標準負担額負担区分1)
            Me.column食事療養標準負担額1 = New Global.System.Data.DataColumn("食事療養標準負担額1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column食事療養標準負担額1)
            Me.column食事療養標準負担額日数1 = New Global.System.Data.DataColumn("食事療養標準負担額日数1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column食事療養標準負担額日数1)
            Me.column食事療養標準負担額負担区分2 = New Global.System.Data.DataColumn("食事療養標準負担額負担区分2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column食事療養標準負担額負担区分2)
            Me.column食事療養標準負担額2 = New Global.System.Data.DataColumn("食事療養標準負担額2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column食事療養標準負担額2)
            Me.column食事療養標準負担額日数2 = New Global.System.Data.DataColumn("食事療養標準負担額日数2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column食事療養標準負担額日数2)
            Me.column食事療養標準負担額負担区分3 = New Global.System.Data.DataColumn("食事療養標準負担額負担区分3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column食事療養標準負担額負担区分3)
            Me.column食事療養標準負担額3 = New Global.System.Data.DataColumn("食事療養標準負担額3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column食事療養標準負担額3)
            Me.column食事療養標準負担額日数3 = New Global.System.Data.DataColumn("食事療養標準負担額日数3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column食事療養標準負担額日数3)
            ' 外在入フラグ is the third Integer column, after ボリューム通し番号 and レセプト通し番号. Its getter throws
            ' on DBNull like theirs.
            Me.column外在入フラグ = New Global.System.Data.DataColumn("外在入フラグ", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            ' After this Add, Columns.Count is 68 and the index of 外在入フラグ is 67.
            MyBase.Columns.Add(Me.column外在入フラグ)
            ' MaxLength 50 applies to every String column. Assigning a 51-character value through
            ' a property, ItemArray or the indexer throws ArgumentException. The three Integer
            ' columns have no such limit.
            Me.column医療機関コード.MaxLength = 50
            ' MaxLength is set after all columns exist. Changing it later on a column that already
            ' holds a longer value throws.
            Me.column医療機関名称.MaxLength = 50
            Me.column請求年月.MaxLength = 50
            Me.column患者番号.MaxLength = 50
            Me.column診療年月.MaxLength = 50
            Me.column県番号.MaxLength = 50
            Me.column提出先.MaxLength = 50
            Me.column用紙種別.MaxLength = 50
            Me.column患者氏名.MaxLength = 50
            Me.column患者性別.MaxLength = 50
            Me.column患者生年月日.MaxLength = 50
            Me.column特記事項.MaxLength = 50
            Me.column主保険保険者番号.MaxLength = 50
            Me.column主保険法別番号.MaxLength = 50
            Me.column主保険被保険者番号.MaxLength = 50
            Me.column給付割合.MaxLength = 50
            Me.column老人保険負担者番号.MaxLength = 50
            Me.column老人保険法別番号.MaxLength = 50
            Me.column老人保険受給者番号.MaxLength = 50
            Me.column公費1保険者番号.MaxLength = 50
            Me.column公費1法別番号.MaxLength = 50
            Me.column公費1被保険者番号.MaxLength = 50
            Me.column公費2保険者番号.MaxLength = 50
            Me.column公費2法別番号.MaxLength = 50
            Me.column公費2被保険者番号.MaxLength = 50
            Me.column主保険診療実日数fromHO.MaxLength = 50
            Me.column主保険診療実日数fromRO.MaxLength = 50
            Me.column公費1診療実日数.MaxLength = 50
            Me.column公費2診療実日数.MaxLength = 50
            Me.column主保険分請求点fromHO.MaxLength = 50
            Me.column主保険分請求点fromRO.MaxLength = 50
            Me.column公費1分請求点.MaxLength = 50
            Me.column公費2分請求点.MaxLength = 50
            Me.column総請求点.MaxLength = 50
            Me.column一部負担金fromHO_12.MaxLength = 50
            Me.column一部負担金fromHO_13.MaxLength = 50
            Me.column一部負担金fromHO_14.MaxLength = 50
            Me.column一部負担金fromHO_15.MaxLength = 50
            Me.column一部負担金fromRO_12.MaxLength = 50
            Me.column一部負担金fromRO_13.MaxLength = 50
            Me.column一部負担金fromRO_14.MaxLength = 50
            Me.column公費1分一部負担金KO_7.MaxLength = 50
            Me.column公費1分一部負担金KO_8.MaxLength = 50
            Me.column公費1分一部負担金KO_9.MaxLength = 50
            Me.column公費2分一部負担金KO_7.MaxLength = 50
            Me.column公費2分一部負担金KO_8.MaxLength = 50
            Me.column公費2分一部負担金KO_9.MaxLength = 50
            Me.column主保険分食事療養日数fromHO.MaxLength = 50
            Me.column主保険分食事療養日数fromRO.MaxLength = 50
            Me.column公費1分食事療養日数.MaxLength = 50
            Me.column公費2分食事療養日数.MaxLength = 50
            Me.column主保険分食事療養請求円fromHO.MaxLength = 50
            Me.column主保険分食事療養請求円fromRO.MaxLength = 50
            Me.column公費1分食事療養請求円.MaxLength = 50
            Me.column公費2分食事療養請求円.MaxLength = 50
            Me.column職務上の事由.MaxLength = 50
            Me.column食事療養標準負担額負担区分1.MaxLength = 50
            Me.column食事療養標準負担額1.MaxLength = 50
            Me.column食事療養標準負担額日数1.MaxLength = 50
            Me.column食事療養標準負担額負担区分2.MaxLength = 50
            Me.column食事療養標準負担額2.MaxLength = 50
            Me.column食事療養標準負担額日数2.MaxLength = 50
            Me.column食事療養標準負担額負担区分3.MaxLength = 50
            Me.column食事療養標準負担額3.MaxLength = 50
            Me.column食事療養標準負担額日数3.MaxLength = 50
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewQryForDumpRpt_meisaiRow() As QryForDumpRpt_meisaiRow
            ' Creates a detached row with this table's schema. It is not in Rows until added
            ' through AddQryForDumpRpt_meisaiRow or Rows.Add.
            Return CType(Me.NewRow,QryForDumpRpt_meisaiRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' Every row this table creates passes through here. That is what makes the casts in
            ' Item, in the event overrides and in the row constructor hold.
            Return New QryForDumpRpt_meisaiRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            ' Tells the base which row class this table holds, so row arrays the base builds use
            ' the typed class.
            Return GetType(QryForDumpRpt_meisaiRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base event runs first, so handlers of the plain RowChanged event see the change
            ' before handlers of the typed event.
            MyBase.OnRowChanged(e)
            ' e.Action is passed through unchanged, so typed handlers see Add, Change, Commit,
            ' Rollback and the other actions exactly as the base reports them.
            RaiseEvent QryForDumpRpt_meisaiRowChanged(Me, New QryForDumpRpt_meisaiRowChangeEvent(CType(e.Row,QryForDumpRpt_meisaiRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' An exception thrown from a typed RowChanging handler propagates out of the change,
            ' just as it would from the base event.
            MyBase.OnRowChanging(e)
            ' Typed RowChanging handlers run after the plain handlers and before the proposed
            ' value is stored.
            RaiseEvent QryForDumpRpt_meisaiRowChanging(Me, New QryForDumpRpt_meisaiRowChangeEvent(CType(e.Row,QryForDumpRpt_meisaiRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' The row passed on here is already marked deleted, so typed Deleted handlers can read
            ' only its original version.
            RaiseEvent QryForDumpRpt_meisaiRowDeleted(Me, New QryForDumpRpt_meisaiRowChangeEvent(CType(e.Row,QryForDumpRpt_meisaiRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Row values can still be read during Deleting. Once Deleted has fired, reading
            ' current values throws.
            MyBase.OnRowDeleting(e)
            ' Typed Deleting handlers run after the plain ones and before the row state changes to
            ' Deleted.
            RaiseEvent QryForDumpRpt_meisaiRowDeleting(Me, New QryForDumpRpt_meisaiRowChangeEvent(CType(e.Row,QryForDumpRpt_meisaiRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveQryForDumpRpt_meisaiRow(ByVal row As QryForDumpRpt_meisaiRow)
            ' Remove takes the row out at once, like Delete followed by AcceptChanges, so no
            ' Deleted row is left behind to be processed later.
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Describes this table for XML serialization. The description is a sequence of an
        ''' optional, repeatable XML Schema element and one diffgram element, plus fixed namespace
        ''' and tableTypeName attributes.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            ' The returned type describes the table as a wrapper that holds an optional inline
            ' schema followed by one diffgram element.
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' A fresh DataSet is created only to supply the namespace and the DataSet schema. Its
            ' table and rows are never used.
            Dim ds As DumpRpt_KouhiNasiReportDataSet = New DumpRpt_KouhiNasiReportDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            ' The first wildcard accepts elements from the XML Schema namespace, so an inline
            ' xs:schema element can precede the data.
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            ' MinOccurs 0 and MaxOccurs Decimal.MaxValue make the inline schema element optional
            ' and unbounded.
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            ' Lax processing validates wildcard content only where a matching declaration is known
            ' and lets other content through unchecked.
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            ' The second wildcard accepts the DiffGram element that carries the rows with their
            ' row states.
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' Exactly one diffgram element is required, because MaxOccurs stays at its default of
            ' 1.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            ' The fixed value comes from a fresh DataSet, so it always equals the namespace set in
            ' InitClass.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            ' The fixed value is the class name as text. Renaming the class without changing this
            ' string leaves the schema naming the old type.
            attribute2.FixedValue = "QryForDumpRpt_meisaiDataTable"
            type.Attributes.Add(attribute2)
            ' The particle is assigned after both wildcards are in the sequence, so the described
            ' order is schema element first, then diffgram.
            type.Particle = sequence
            ' From here the method repeats GetTypedDataSetSchema. The DataSet schema is added to
            ' xs unless a schema with identical bytes is already there.
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                ' As in GetTypedDataSetSchema, s1 holds the new schema's bytes and s2 is rewritten
                ' for each candidate.
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        ' s2 is emptied before each write, so bytes from a longer earlier schema
                        ' cannot remain.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' The length check comes first, so the byte loop runs only for schemas of
                        ' equal size.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' The loop stops at the first unequal pair of bytes or at the end of
                            ' s1.
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' Reaching the end of s1 counts as a match. The existing schema is
                            ' kept and nothing is added.
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    ' Both streams are closed on every path, including the early Return.
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            ' The DataSet schema is registered even though this method describes a table, because
            ' the namespace attribute refers to it.
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class QryForDumpRpt_meisaiRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Cached typed table, so the accessors reach the column fields without casting Table on
        ''' each call.
        ''' </summary>
        Private tableQryForDumpRpt_meisai As QryForDumpRpt_meisaiDataTable
        
        ''' <summary>
        ''' The constructor is Friend and needs a DataRowBuilder from the base, so rows are created
        ''' through NewRow and NewRowFromBuilder.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            ' The base constructor attaches the row to the table that built it. Me.Table is
            ' therefore set before the cast below runs.
            MyBase.New(rb)
            ' The cast holds for rows built by QryForDumpRpt_meisaiDataTable.NewRowFromBuilder.
            Me.tableQryForDumpRpt_meisai = CType(Me.Table,QryForDumpRpt_meisaiDataTable)
        End Sub
        
        ''' <summary>
        ''' Columns index 0 and the first value of AddQryForDumpRpt_meisaiRow. As an Integer
        ''' property it has no MaxLength limit on set.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ボリューム通し番号() As Integer
            Get
                Try 
                    ' A DBNull value makes CType throw InvalidCastException, which is rethrown as
                    ' StrongTypingException. Call Isボリューム通し番号Null first when the value may be
                    ' missing.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.ボリューム通し番号Column),Integer)
                Catch e As Global.System.InvalidCastException
                    ' The message states that the column value is DBNull, and the original
                    ' InvalidCastException is kept as the inner exception. The message is the same
                    ' for any InvalidCastException raised here.
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 'ボリューム通し番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                ' Setting raises RowChanging and RowChanged with action Change, and through them
                ' the typed events.
                Me(Me.tableQryForDumpRpt_meisai.ボリューム通し番号Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 1. Getter and setter behave exactly like those of ボリューム通し番号.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property レセプト通し番号() As Integer
            Get
                Try 
                    ' Same rule as ボリューム通し番号: a DBNull value throws StrongTypingException. Check
                    ' Isレセプト通し番号Null first.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.レセプト通し番号Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 'レセプト通し番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.レセプト通し番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 医療機関コード() As String
            Get
                Try 
                    ' String getters also throw on DBNull. There is no empty-string fallback, so
                    ' callers must test Is医療機関コードNull when the value may be missing.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.医療機関コードColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '医療機関コード' の値は DBNull です。", e)
                End Try
            End Get
            Set
                ' Values longer than 50 characters are refused here with ArgumentException,
                ' because of the MaxLength set in InitClass.
                Me(Me.tableQryForDumpRpt_meisai.医療機関コードColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 3. It follows the same DBNull and MaxLength rules as 医療機関コード.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 医療機関名称() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.医療機関名称Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '医療機関名称' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.医療機関名称Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 4. The getter returns the stored text unchanged, with no parsing into a
        ''' date.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 請求年月() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.請求年月Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '請求年月' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.請求年月Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 5, text. Leading zeros are kept because the value is never converted to a
        ''' number.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 患者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.患者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '患者番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.患者番号Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 6. Like 請求年月, it is returned exactly as stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 診療年月() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.診療年月Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '診療年月' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.診療年月Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 7, text.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 県番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.県番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '県番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.県番号Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 8, text.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 提出先() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.提出先Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '提出先' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.提出先Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 9, text.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 用紙種別() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.用紙種別Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '用紙種別' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.用紙種別Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 患者氏名() As String
            Get
                Try 
                    ' Throws StrongTypingException when 患者氏名 holds DBNull, so check Is患者氏名Null
                    ' before binding it to printed output.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.患者氏名Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '患者氏名' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.患者氏名Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 11, text with no restriction to a fixed set of values.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 患者性別() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.患者性別Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '患者性別' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.患者性別Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 12. The text is not checked as a date when it is set.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 患者生年月日() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.患者生年月日Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '患者生年月日' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.患者生年月日Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 13, free text limited to 50 characters.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 特記事項() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.特記事項Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '特記事項' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.特記事項Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 14, first of the three 主保険 identifiers. Each of the three can be DBNull on
        ''' its own.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険保険者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険保険者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険保険者番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険保険者番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険法別番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険法別番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険法別番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険法別番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険被保険者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険被保険者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険被保険者番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険被保険者番号Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 17. A ratio stored as text must be converted before it is used in a
        ''' calculation.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 給付割合() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.給付割合Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '給付割合' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.給付割合Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 18, first of the three 老人保険 identifiers at indexes 18 to 20.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 老人保険負担者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.老人保険負担者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    ' The message is split over two literals only for line length. Its text has
                    ' the same form as the other messages.
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '老人保険負担者番号' の値は DBNull です。"& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.老人保険負担者番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 老人保険法別番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.老人保険法別番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '老人保険法別番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.老人保険法別番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 老人保険受給者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.老人保険受給者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '老人保険受給者番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.老人保険受給者番号Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 21, first of the 公費1 identifiers at indexes 21 to 23.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1保険者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1保険者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1保険者番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1保険者番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1法別番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1法別番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1法別番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1法別番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1被保険者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1被保険者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1被保険者番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1被保険者番号Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 24, first of the 公費2 identifiers at indexes 24 to 26.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2保険者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2保険者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2保険者番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2保険者番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2法別番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2法別番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2法別番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2法別番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2被保険者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2被保険者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2被保険者番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2被保険者番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険診療実日数fromHO() As String
            Get
                Try 
                    ' Returns text, not a number. Any arithmetic on the day count needs a
                    ' conversion, which fails on non-numeric text.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromHOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険診療実日数fromHO' の値は DBNu"& _ 
                            "ll です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromHOColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 28. It is stored separately from the fromHO day count at index 27, and
        ''' neither is computed from the other.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険診療実日数fromRO() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromROColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険診療実日数fromRO' の値は DBNu"& _ 
                            "ll です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromROColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 29, a day count held as text.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1診療実日数() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1診療実日数Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1診療実日数' の値は DBNull です"& _ 
                            "。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1診療実日数Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2診療実日数() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2診療実日数Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2診療実日数' の値は DBNull です"& _ 
                            "。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2診療実日数Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険分請求点fromHO() As String
            Get
                Try 
                    ' Points are held as text, so a numeric total needs each value converted
                    ' first. Two values "120" and "80" concatenate to "12080" with &.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromHOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分請求点fromHO' の値は DBNull"& _ 
                            " です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromHOColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 32, the RO counterpart of 主保険分請求点fromHO at index 31.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険分請求点fromRO() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromROColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分請求点fromRO' の値は DBNull"& _ 
                            " です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromROColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 33. Like every point column it is text, so numeric comparison needs a
        ''' conversion.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1分請求点() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1分請求点Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分請求点' の値は DBNull です。"& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1分請求点Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2分請求点() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2分請求点Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分請求点' の値は DBNull です。"& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2分請求点Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 総請求点() As String
            Get
                Try 
                    ' 総請求点 is stored on its own and is not computed from the other point columns
                    ' here.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.総請求点Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '総請求点' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.総請求点Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 一部負担金fromHO_12() As String
            Get
                Try 
                    ' Throws StrongTypingException on DBNull, as the other getters do. Check
                    ' Is一部負担金fromHO_12Null first.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_12Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromHO_12' の値は DBNull "& _ 
                            "です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_12Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 37, second of the four fromHO amounts.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 一部負担金fromHO_13() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_13Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromHO_13' の値は DBNull "& _ 
                            "です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_13Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 一部負担金fromHO_14() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_14Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromHO_14' の値は DBNull "& _ 
                            "です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 一部負担金fromHO_15() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_15Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromHO_15' の値は DBNull "& _ 
                            "です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_15Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 40, first of the three fromRO amounts. There is no fromRO_15 property.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 一部負担金fromRO_12() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_12Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromRO_12' の値は DBNull "& _ 
                            "です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 一部負担金fromRO_13() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_13Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromRO_13' の値は DBNull "& _ 
                            "です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_13Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 一部負担金fromRO_14() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_14Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromRO_14' の値は DBNull "& _ 
                            "です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1分一部負担金KO_7() As String
            Get
                Try 
                    ' Same DBNull rule. Check Is公費1分一部負担金KO_7Null first.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分一部負担金KO_7' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1分一部負担金KO_8() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分一部負担金KO_8' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1分一部負担金KO_9() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_9Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分一部負担金KO_9' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_9Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 46, first of the 公費2 KO amounts, which mirror the 公費1 ones at indexes 43
        ''' to 45.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2分一部負担金KO_7() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分一部負担金KO_7' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2分一部負担金KO_8() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分一部負担金KO_8' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2分一部負担金KO_9() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_9Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分一部負担金KO_9' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_9Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 49, first of the four meal day counts at indexes 49 to 52.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険分食事療養日数fromHO() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養日数fromHOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分食事療養日数fromHO' の値は"& _ 
                            " DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養日数fromHOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険分食事療養日数fromRO() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養日数fromROColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分食事療養日数fromRO' の値は"& _ 
                            " DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養日数fromROColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1分食事療養日数() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1分食事療養日数Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分食事療養日数' の値は DBNul"& _ 
                            "l です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1分食事療養日数Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2分食事療養日数() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2分食事療養日数Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分食事療養日数' の値は DBNul"& _ 
                            "l です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2分食事療養日数Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険分食事療養請求円fromHO() As String
            Get
                Try 
                    ' Yen amounts are text as well. Formatting such as separators survives only if
                    ' the caller stored it that way.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養請求円fromHOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分食事療養請求円fromHO' の値"& _ 
                            "は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養請求円fromHOColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 54, the RO counterpart of the yen amount at index 53.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険分食事療養請求円fromRO() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養請求円fromROColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分食事療養請求円fromRO' の値"& _ 
                            "は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養請求円fromROColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1分食事療養請求円() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1分食事療養請求円Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分食事療養請求円' の値は DBNu"& _ 
                            "ll です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1分食事療養請求円Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2分食事療養請求円() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2分食事療養請求円Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分食事療養請求円' の値は DBNu"& _ 
                            "ll です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2分食事療養請求円Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 57, text.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 職務上の事由() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.職務上の事由Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '職務上の事由' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.職務上の事由Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額負担区分1() As String
            Get
                Try 
                    ' Each 負担区分, amount and day count in a group is read separately. A group can
                    ' be partly DBNull, so test each value.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額負担区分1' の値"& _ 
                            "は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分1Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 59, the amount of group 1, stored as text between its 負担区分 and its day
        ''' count.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額1() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額1' の値は DBNul"& _ 
                            "l です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額日数1() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額日数1' の値は DB"& _ 
                            "Null です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数1Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 61, the 負担区分 of group 2. Groups 2 and 3 repeat group 1's order of three
        ''' columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額負担区分2() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額負担区分2' の値"& _ 
                            "は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額2() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額2' の値は DBNul"& _ 
                            "l です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額日数2() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額日数2' の値は DB"& _ 
                            "Null です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数2Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 64, the 負担区分 of group 3.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額負担区分3() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額負担区分3' の値"& _ 
                            "は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額3() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額3' の値は DBNul"& _ 
                            "l です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額日数3() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額日数3' の値は DB"& _ 
                            "Null です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数3Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Columns index 67, the last property. It holds an Integer and, unlike the String
        ''' properties, has no length limit.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 外在入フラグ() As Integer
            Get
                Try 
                    ' Throws StrongTypingException on DBNull rather than returning 0. Check
                    ' Is外在入フラグNull first.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.外在入フラグColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '外在入フラグ' の値は DBNull です。", e)
                End Try
            End Get
            Set
                ' Assigning a value that cannot convert to Integer throws, and the row keeps its
                ' previous value.
                Me(Me.tableQryForDumpRpt_meisai.外在入フラグColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isボリューム通し番号Null() As Boolean
            ' True only for DBNull. For String columns an empty string is not null here.
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.ボリューム通し番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setボリューム通し番号Null()
            ' After this call the typed getter throws until a value is set again. The assignment
            ' also raises the change events.
            Me(Me.tableQryForDumpRpt_meisai.ボリューム通し番号Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Isレセプト通し番号Null is the check to call before reading レセプト通し番号 when the row may hold DBNull
        ''' there.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isレセプト通し番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.レセプト通し番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setレセプト通し番号Null()
            ' Writing DBNull to an Integer column is allowed, because the column sets no
            ' AllowDBNull restriction.
            Me(Me.tableQryForDumpRpt_meisai.レセプト通し番号Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' This and the following Is...Null functions each test one column only. A group of related
        ''' columns needs one test per column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is医療機関コードNull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.医療機関コードColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set医療機関コードNull()
            ' Writing DBNull to a String column does not count against MaxLength.
            Me(Me.tableQryForDumpRpt_meisai.医療機関コードColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is医療機関名称Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.医療機関名称Column)
        End Function
        
        ''' <summary>
        ''' Resetting to DBNull differs from assigning an empty string. Afterwards Is医療機関名称Null
        ''' returns True and the getter throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set医療機関名称Null()
            Me(Me.tableQryForDumpRpt_meisai.医療機関名称Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is請求年月Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.請求年月Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set請求年月Null()
            Me(Me.tableQryForDumpRpt_meisai.請求年月Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is患者番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.患者番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set患者番号Null()
            Me(Me.tableQryForDumpRpt_meisai.患者番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is診療年月Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.診療年月Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set診療年月Null()
            Me(Me.tableQryForDumpRpt_meisai.診療年月Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is県番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.県番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set県番号Null()
            Me(Me.tableQryForDumpRpt_meisai.県番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is提出先Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.提出先Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set提出先Null()
            Me(Me.tableQryForDumpRpt_meisai.提出先Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is用紙種別Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.用紙種別Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set用紙種別Null()
            Me(Me.tableQryForDumpRpt_meisai.用紙種別Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Is患者氏名Null is the test to make before reading 患者氏名, because that getter has no fallback
        ''' value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is患者氏名Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.患者氏名Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set患者氏名Null()
            Me(Me.tableQryForDumpRpt_meisai.患者氏名Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is患者性別Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.患者性別Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set患者性別Null()
            Me(Me.tableQryForDumpRpt_meisai.患者性別Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is患者生年月日Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.患者生年月日Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set患者生年月日Null()
            Me(Me.tableQryForDumpRpt_meisai.患者生年月日Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is特記事項Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.特記事項Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set特記事項Null()
            Me(Me.tableQryForDumpRpt_meisai.特記事項Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険保険者番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険保険者番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険保険者番号Null()
            Me(Me.tableQryForDumpRpt_meisai.主保険保険者番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険法別番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険法別番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険法別番号Null()
            Me(Me.tableQryForDumpRpt_meisai.主保険法別番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険被保険者番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険被保険者番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険被保険者番号Null()
            Me(Me.tableQryForDumpRpt_meisai.主保険被保険者番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is給付割合Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.給付割合Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set給付割合Null()
            Me(Me.tableQryForDumpRpt_meisai.給付割合Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is老人保険負担者番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.老人保険負担者番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set老人保険負担者番号Null()
            Me(Me.tableQryForDumpRpt_meisai.老人保険負担者番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is老人保険法別番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.老人保険法別番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set老人保険法別番号Null()
            Me(Me.tableQryForDumpRpt_meisai.老人保険法別番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is老人保険受給者番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.老人保険受給者番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set老人保険受給者番号Null()
            Me(Me.tableQryForDumpRpt_meisai.老人保険受給者番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1保険者番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1保険者番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1保険者番号Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1保険者番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1法別番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1法別番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1法別番号Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1法別番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1被保険者番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1被保険者番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1被保険者番号Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1被保険者番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2保険者番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2保険者番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2保険者番号Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2保険者番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2法別番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2法別番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2法別番号Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2法別番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2被保険者番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2被保険者番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2被保険者番号Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2被保険者番号Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The Null pair for each text day count works like the one for identifiers. DBNull and an
        ''' empty string stay distinct.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険診療実日数fromHONull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromHOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険診療実日数fromHONull()
            Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromHOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険診療実日数fromRONull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromROColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険診療実日数fromRONull()
            Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromROColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1診療実日数Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1診療実日数Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1診療実日数Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1診療実日数Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2診療実日数Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2診療実日数Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2診療実日数Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2診療実日数Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険分請求点fromHONull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険分請求点fromHOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険分請求点fromHONull()
            Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromHOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険分請求点fromRONull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険分請求点fromROColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険分請求点fromRONull()
            Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromROColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1分請求点Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1分請求点Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1分請求点Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1分請求点Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2分請求点Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2分請求点Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2分請求点Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2分請求点Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is総請求点Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.総請求点Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set総請求点Null()
            Me(Me.tableQryForDumpRpt_meisai.総請求点Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is一部負担金fromHO_12Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_12Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set一部負担金fromHO_12Null()
            Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_12Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is一部負担金fromHO_13Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_13Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set一部負担金fromHO_13Null()
            Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_13Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is一部負担金fromHO_14Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_14Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set一部負担金fromHO_14Null()
            Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_14Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is一部負担金fromHO_15Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_15Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set一部負担金fromHO_15Null()
            Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_15Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is一部負担金fromRO_12Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_12Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set一部負担金fromRO_12Null()
            Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_12Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is一部負担金fromRO_13Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_13Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set一部負担金fromRO_13Null()
            Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_13Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is一部負担金fromRO_14Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_14Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set一部負担金fromRO_14Null()
            Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_14Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1分一部負担金KO_7Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_7Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1分一部負担金KO_7Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_7Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1分一部負担金KO_8Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_8Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1分一部負担金KO_8Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_8Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1分一部負担金KO_9Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_9Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1分一部負担金KO_9Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_9Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2分一部負担金KO_7Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_7Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2分一部負担金KO_7Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_7Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2分一部負担金KO_8Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_8Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2分一部負担金KO_8Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_8Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2分一部負担金KO_9Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_9Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2分一部負担金KO_9Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_9Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険分食事療養日数fromHONull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険分食事療養日数fromHOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険分食事療養日数fromHONull()
            Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養日数fromHOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険分食事療養日数fromRONull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険分食事療養日数fromROColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険分食事療養日数fromRONull()
            Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養日数fromROColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1分食事療養日数Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1分食事療養日数Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1分食事療養日数Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1分食事療養日数Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2分食事療養日数Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2分食事療養日数Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2分食事療養日数Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2分食事療養日数Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険分食事療養請求円fromHONull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険分食事療養請求円fromHOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険分食事療養請求円fromHONull()
            Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養請求円fromHOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険分食事療養請求円fromRONull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.主保険分食事療養請求円fromROColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set主保険分食事療養請求円fromRONull()
            Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養請求円fromROColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費1分食事療養請求円Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費1分食事療養請求円Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費1分食事療養請求円Null()
            Me(Me.tableQryForDumpRpt_meisai.公費1分食事療養請求円Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is公費2分食事療養請求円Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.公費2分食事療養請求円Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set公費2分食事療養請求円Null()
            Me(Me.tableQryForDumpRpt_meisai.公費2分食事療養請求円Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is職務上の事由Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.職務上の事由Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set職務上の事由Null()
            Me(Me.tableQryForDumpRpt_meisai.職務上の事由Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Each of the three 食事療養標準負担額 groups has its own Null pair per column, so one column of a
        ''' group can be cleared while the others keep their values.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額負担区分1Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額負担区分1Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額1Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額1Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額日数1Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額日数1Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額負担区分2Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額負担区分2Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額2Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額2Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額日数2Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額日数2Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額負担区分3Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額負担区分3Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額負担区分3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額3Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額3Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額日数3Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額日数3Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数3Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Returns True only when the flag holds DBNull. A stored 0 gives False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is外在入フラグNull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.外在入フラグColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set外在入フラグNull()
            ' After this call the 外在入フラグ getter throws StrongTypingException until the flag is set
            ' again.
            Me(Me.tableQryForDumpRpt_meisai.外在入フラグColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class QryForDumpRpt_meisaiRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Carries the typed row and its action, both fixed at construction.
        ''' </summary>
        Private eventRow As QryForDumpRpt_meisaiRow
        
        ''' <summary>
        ''' The DataRowAction from the base event, fixed at construction like eventRow.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Built in each of the four On... overrides of the table, from the base event's row and
        ''' action.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As QryForDumpRpt_meisaiRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            ' Stores the row reference itself, so a handler that changes the row changes the
            ' table's data.
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        ''' <summary>
        ''' The row is already cast to QryForDumpRpt_meisaiRow, so handlers can use the typed
        ''' properties without a cast.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As QryForDumpRpt_meisaiRow
            Get
                ' For the Deleted event this is the deleted row, and reading its current values
                ' throws DeletedRowInaccessibleException.
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' The DataRowAction passed by the base event, such as Add, Change or Delete.
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
