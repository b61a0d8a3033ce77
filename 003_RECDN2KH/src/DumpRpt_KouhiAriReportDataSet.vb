'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DumpRpt_KouhiAriReportDataSet"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
Public Class DumpRpt_KouhiAriReportDataSet
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Holds two tables. QryForDumpRpt_meisai holds the statement details, and DataTable1 holds one
    ''' ReportJouken text column for the report's selection conditions. The two table fields are
    ''' caches of MyBase.Tables entries, and InitVars must rebind them whenever tables are replaced.
    ''' </summary>
    Private tableQryForDumpRpt_meisai As QryForDumpRpt_meisaiDataTable
    
    ''' <summary>
    ''' Holds the table that carries the ReportJouken condition text. InitClass fills this field on
    ''' a new instance, and InitVars fills it again after cloning, deserializing, reading XML or
    ''' removing a table. The field is Nothing whenever Tables has no entry named DataTable1, and
    ''' the DataTable1 property then returns Nothing as well.
    ''' </summary>
    Private tableDataTable1 As DataTable1DataTable
    
    ''' <summary>
    ''' Starts as IncludeSchema, and InitClass sets the same value again. Clone copies it across.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    ''' <summary>
    ''' Creates a data set that holds both tables with their full column sets and no rows. Callers
    ''' then fill the tables through the typed Add methods or by merging other data into them.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        ' The base constructor starts with empty Tables and Relations collections. Every typed
        ' table and column is added afterwards by InitClass.
        MyBase.New
        ' InitClass runs between BeginInit and EndInit, so building the tables is treated as a
        ' single initialization.
        Me.BeginInit
        ' InitClass sets both table fields while it creates the tables, so this path needs no
        ' lookup by name through InitVars.
        Me.InitClass
        ' SchemaChanged is wired only after both tables exist, and only a table removal triggers
        ' it.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        ' Relations share the same handler. Removing a relation therefore also makes InitVars
        ' rebind both table fields and all their column fields, even when no table has changed.
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        ' EndInit closes the initialization that BeginInit opened. The two calls must stay paired
        ' around InitClass.
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Runs when the data set is restored from a serialization payload, and takes one of two
    ''' routes. A binary payload already carries complete typed tables, so only the fields need
    ''' binding. An XML payload carries schema text, which must be turned into tables and columns
    ''' here before the rows can be read into them.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing False as the last argument leaves schema construction to this constructor
        ' instead of the base class. That is why both branches below build or bind the tables
        ' themselves.
        MyBase.New(info, context, false)
        ' A binary payload already holds the full typed tables, and each one is rebuilt through
        ' its own serialization constructor, which binds its own column fields. So this branch
        ' only rebinds the two table fields. InitVars(False) skips the column step that those
        ' constructors have already done.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            ' The handlers are attached only after the fields are bound, so no rebind can run
            ' while the restored tables are still being prepared.
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            ' Me.Tables resolves to the shadowing property, which returns the same base
            ' collection. The wiring on this branch therefore matches the other constructor paths,
            ' which use MyBase.Tables.
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            ' Returning here skips the schema parsing and the GetSerializationData call below. A
            ' binary payload needs neither, because its rows arrive together with the tables.
            Return
        End If
        ' Both branches need the schema text stored under "XmlSchema". The row data is read later,
        ' after the tables exist.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' The mode is read from the payload, not from this instance's private field. The sender's
        ' setting therefore decides which branch runs here.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' A plain DataSet serves as scratch space. The stored schema is parsed into it without
            ' touching this instance's tables, and only the pieces this class knows about are then
            ' taken over.
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ' The schema text is wrapped in a StringReader and an XmlTextReader. Malformed text
            ' makes ReadXmlSchema throw, so construction fails before any table has been added.
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' Stored tables are matched by name. A table missing from the stored schema is not
            ' added, and its property then returns Nothing once InitVars has run.
            If (Not (ds.Tables("QryForDumpRpt_meisai")) Is Nothing) Then
                ' The wrapping constructor copies table-level settings only and creates no
                ' columns. The columns arrive through the Merge below, so both Tables.Add calls
                ' must come before it.
                MyBase.Tables.Add(New QryForDumpRpt_meisaiDataTable(ds.Tables("QryForDumpRpt_meisai")))
            End If
            ' The same name test applies to DataTable1. A schema holding only one of the two
            ' tables gives a data set with one typed table, and the other typed property returns
            ' Nothing.
            If (Not (ds.Tables("DataTable1")) Is Nothing) Then
                ' Tables.Add attaches the wrapper table. It has no columns at this point, and the
                ' Merge below supplies them.
                MyBase.Tables.Add(New DataTable1DataTable(ds.Tables("DataTable1")))
            End If
            ' This constructor never runs InitClass, so the stored data set's name, prefix,
            ' namespace, locale and case rule replace the defaults here.
            Me.DataSetName = ds.DataSetName
            ' Name, prefix, namespace, locale and case rule are copied one by one from the parsed
            ' schema. If they differed from it, later XML reads would look for other element names
            ' or compare text in another way.
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            ' Locale governs string comparison and sorting inside the tables. A payload saved
            ' under one culture therefore keeps that culture after loading.
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            ' EnforceConstraints is taken from the stored schema as well, so a payload saved with
            ' it off also loads with it off.
            Me.EnforceConstraints = ds.EnforceConstraints
            ' At this point ds holds schema only. The merge therefore adds the stored columns to
            ' the empty typed tables and brings no rows. MissingSchemaAction.Add is what lets it
            ' create those columns.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            ' InitVars must run after the merge. Run earlier, it would look up columns that do not
            ' exist yet and leave every column field Nothing.
            Me.InitVars
        Else
            ' With ExcludeSchema, the stored schema text is read straight into this instance
            ' instead of being rebuilt table by table.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Rows are read only now, because the tables and columns must already exist to receive
        ' them.
        Me.GetSerializationData(info, context)
        ' The handlers are attached after the schema is in place. From here on, removing a table
        ' makes InitVars rebind the table fields.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Browsable(False) hides the table from the property grid. Content visibility tells the
    ''' designer to look inside the table instead of storing a reference, and
    ''' ShouldSerializeQryForDumpRpt_meisai returning False keeps it out of form code anyway.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property QryForDumpRpt_meisai() As QryForDumpRpt_meisaiDataTable
        Get
            ' Returns Nothing when the table is absent, e.g. after it was removed from Tables or
            ' when a loaded schema lacked it.
            Return Me.tableQryForDumpRpt_meisai
        End Get
    End Property
    
    ''' <summary>
    ''' Typed access to the condition table. Like the detail table property, it reads the cached
    ''' field and does no lookup by name.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DataTable1() As DataTable1DataTable
        Get
            ' The cached field is returned as it is. Code that removes DataTable1 or loads a
            ' schema without it should check for Nothing before using the result.
            Return Me.tableDataTable1
        End Get
    End Property
    
    ''' <summary>
    ''' Overridden so that the mode lives in this class's own field. Browsable(True) and Visible let
    ''' the designer show and store this setting, unlike the hidden Tables and Relations.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            ' The getter reads only the private field and never consults the base class.
            Return Me._schemaSerializationMode
        End Get
        Set
            ' Any enumeration value is accepted without checks. Clone copies the stored value into
            ' the copy through this setter.
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadowed only to hide the collection from form-code serialization. It returns the base
    ''' collection, and a table added through it does not update the typed fields.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            ' The shadow adds no checks, so code can still add or remove tables through it. A
            ' removal made this way reaches SchemaChanged through the CollectionChanged handler.
            Return MyBase.Tables
        End Get
    End Property
    
    ''' <summary>
    ''' Hidden from form-code serialization in the same way as Tables. The designer writes nothing
    ''' for relations.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            ' InitClass creates no relations, so this collection stays empty unless other code
            ' adds one.
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Builds both empty tables the same way the public constructor does. It attaches no
    ''' SchemaChanged handler of its own, so the rebinding on table removal depends on a constructor
    ''' having attached it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Builds the same two empty tables as the public constructor, inside BeginInit and
        ' EndInit.
        Me.BeginInit
        ' InitClass also resets the name, prefix, namespace, constraint flag and serialization
        ' mode to their fixed starting values.
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Returns a copy with the same schema and no rows. Its type is DumpRpt_KouhiAriReportDataSet,
    ''' so the typed properties are usable on it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base Clone builds an instance of this type and copies the schema into it. The copy's
        ' fields may still refer to tables it no longer holds, so InitVars rebinds them to the
        ' tables the copy actually contains.
        Dim cln As DumpRpt_KouhiAriReportDataSet = CType(MyBase.Clone,DumpRpt_KouhiAriReportDataSet)
        cln.InitVars
        ' The serialization mode lives in a private field here, so it is copied by hand.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        ' The clone is returned with empty tables. The base Copy method gives the structure
        ' together with the rows when the data is needed as well.
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the tables and relations out of form code. Their schema comes from
        ' InitClass instead.
        Return false
    End Function
    
    ''' <summary>
    ''' The same rule as for tables: relations are never written into form code.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Called when the data set is read through the XML serializer. Depending on what the stream
    ''' holds, it either replaces the whole schema with one read from the stream, or reads data into
    ''' the existing typed tables.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' The mode is judged from the reader's content, so the incoming XML decides whether an
        ' inline schema is expected.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset drops the current tables first, so the tables loaded below replace them
            ' instead of clashing with them by name.
            Me.Reset
            ' The scratch DataSet holds the parsed schema and rows until the merge below moves
            ' them into this instance.
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ' ReadXml into a plain DataSet takes both the inline schema and the data, so the merge
            ' below brings rows as well as columns.
            ds.ReadXml(reader)
            ' A table in the stream under a name not tested here stays in ds and is then brought
            ' in by the Merge as a plain table, because MissingSchemaAction.Add creates tables as
            ' well as columns.
            If (Not (ds.Tables("QryForDumpRpt_meisai")) Is Nothing) Then
                ' The wrapper goes in before the merge. The merge matches tables by name, so it
                ' fills this typed table instead of adding a plain one under the same name.
                MyBase.Tables.Add(New QryForDumpRpt_meisaiDataTable(ds.Tables("QryForDumpRpt_meisai")))
            End If
            If (Not (ds.Tables("DataTable1")) Is Nothing) Then
                ' After this add, the typed wrappers are in place but still without columns. The
                ' merge has to run next so that they receive their columns.
                MyBase.Tables.Add(New DataTable1DataTable(ds.Tables("DataTable1")))
            End If
            ' Settings at data set level are taken from the stream and replace the values
            ' InitClass set when the instance was built.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            ' CaseSensitive decides whether text comparisons in the tables, such as Select
            ' filters, treat upper and lower case as different.
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The typed tables are empty after Reset, so preserveChanges False simply copies the
            ' schema and rows read from the reader.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            ' Rebinding after the merge points the typed properties at the columns the stream
            ' supplied. A column the stream lacked leaves its field Nothing.
            Me.InitVars
        Else
            ' Without an inline schema, the data is read into the typed tables and columns that
            ' already exist.
            Me.ReadXml(reader)
            ' InitVars also runs on this branch, so the table and column fields match whatever
            ' Tables holds after ReadXml.
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Produces the data set's XSD as an XmlSchema object. GetTypedDataSetSchema and both
    ''' GetTypedTableSchema methods call it to register the schema in a schema set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to memory and read back as an XmlSchema object.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        ' Passing Nothing as the encoding makes XmlTextWriter write the schema as UTF-8.
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream at its end. Reading from there would find no schema, so the
        ' stream is rewound first.
        stream.Position = 0
        ' With no validation handler supplied, a schema error makes XmlSchema.Read throw instead
        ' of only reporting it.
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    ''' <summary>
    ''' Clone, the XML branch of the serialization constructor, ReadXmlSerializable and
    ''' SchemaChanged all call this form, because each of them may also face new column objects.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        ' The parameterless form rebinds both the table fields and every column field.
        Me.InitVars(true)
    End Sub
    
    ''' <summary>
    ''' Refreshes the cached table references from Tables by name. initTable controls whether each
    ''' table found also rebinds its own column fields.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The table is looked up by name. A missing table gives Nothing. The cast requires the
        ' table under that name to be the typed class, so a plain DataTable added with the same
        ' name throws InvalidCastException.
        Me.tableQryForDumpRpt_meisai = CType(MyBase.Tables("QryForDumpRpt_meisai"),QryForDumpRpt_meisaiDataTable)
        ' With initTable False, the column fields are left as they are. The binary path relies on
        ' this, because the table constructors have already bound them.
        If (initTable = true) Then
            ' A missing table is skipped, so InitVars never calls into a table reference that is
            ' Nothing.
            If (Not (Me.tableQryForDumpRpt_meisai) Is Nothing) Then
                Me.tableQryForDumpRpt_meisai.InitVars
            End If
        End If
        ' DataTable1 is looked up the same way. A plain DataTable under that name fails the cast
        ' exactly as described for the detail table.
        Me.tableDataTable1 = CType(MyBase.Tables("DataTable1"),DataTable1DataTable)
        If (initTable = true) Then
            If (Not (Me.tableDataTable1) Is Nothing) Then
                ' DataTable1's own InitVars binds its single ReportJouken column.
                Me.tableDataTable1.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Sets the data set's identity and builds both tables from scratch. The public constructor and
    ''' InitializeDerivedDataSet call it, and the other loading paths take their schema from the
    ''' incoming data instead.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        ' DataSetName and Namespace name the XML root and the schema target namespace. Data
        ' written under other names would no longer map onto these tables.
        Me.DataSetName = "DumpRpt_KouhiAriReportDataSet"
        ' An empty prefix makes element names appear without a namespace prefix when the data set
        ' is written as XML.
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DumpRpt_KouhiAriReportDataSet.xsd"
        ' EnforceConstraints is on, although neither table declares a key or any other constraint.
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The creation order fixes the Tables order. Index 0 is QryForDumpRpt_meisai and index 1
        ' is DataTable1.
        Me.tableQryForDumpRpt_meisai = New QryForDumpRpt_meisaiDataTable()
        ' Adding a table raises CollectionChanged, but the public constructor attaches its handler
        ' only after InitClass returns, so no InitVars runs during these adds.
        MyBase.Tables.Add(Me.tableQryForDumpRpt_meisai)
        ' Each table constructor runs its own InitClass, so the table already has all its columns
        ' when it is added here.
        Me.tableDataTable1 = New DataTable1DataTable()
        MyBase.Tables.Add(Me.tableDataTable1)
    End Sub
    
    ''' <summary>
    ''' The designer looks for a method named ShouldSerialize followed by the property name.
    ''' Returning False keeps the typed table property out of generated form code.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeQryForDumpRpt_meisai() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' The same rule applies to the DataTable1 property.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeDataTable1() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Handles CollectionChanged from both Tables and Relations. e.Action tells adds, removals and
    ''' refreshes apart.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals are handled. After a removal, InitVars sets the removed table's field to
        ' Nothing instead of leaving it on a detached table. A table added later through Tables is
        ' reachable only by name, not through the typed property.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            ' The parameterless InitVars rebinds every column field as well, not only the two
            ' table fields.
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Describes this data set to the XML serializer. The element type wraps any content in the
    ''' data set's namespace, and the full schema is added to xs unless an identical one is already
    ''' present there.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' XmlSchemaProviderAttribute names this method on the class, so it must keep this name and
        ' signature. A throwaway instance supplies the namespace and the schema.
        Dim ds As DumpRpt_KouhiAriReportDataSet = New DumpRpt_KouhiAriReportDataSet()
        ' The complex type built here is what the serializer uses as the type of the data set's
        ' element.
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        ' The returned type is a single xs:any in the data set's namespace. The table definitions
        ' themselves go into xs as a separate schema.
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        ' Restricting the wildcard to ds.Namespace means only elements in the data set's own
        ' namespace match it.
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        ' The schema comes from a fresh instance, so it reflects InitClass, never a schema loaded
        ' later into some other instance.
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' The schema is added only when the set has no byte-identical schema for the same target
        ' namespace. Adding the same schema a second time would declare its types twice within the
        ' set.
        If xs.Contains(dsSchema.TargetNamespace) Then
            ' Two in-memory streams hold the written text of the data set schema and of each
            ' candidate. Schemas are therefore compared by their serialized form, not by object
            ' identity.
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                ' The data set schema is written into s1 once. Each candidate in the set is
                ' written into s2 in turn.
                dsSchema.Write(s1)
                ' Only schemas with the data set's target namespace are candidates. Schemas for
                ' other namespaces in the set are never compared.
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    ' The enumerator yields XmlSchema objects, so this cast holds for each item.
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2, so each candidate is compared on its own and not
                    ' appended to the previous one.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different lengths cannot be identical, so the byte loop runs only
                    ' for candidates of equal length.
                    If (s1.Length = s2.Length) Then
                        ' Both streams are rewound because the writes leave them at their ends.
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' The loop stops at the end of s1 or at the first differing byte. ReadByte
                        ' advances both streams, including on the mismatching pair.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' Position reaches Length only if every byte matched. For example, two
                        ' 2,000-byte schemas that differ at the 1,500th byte leave s1 at position
                        ' 1,500, so the next candidate is tried.
                        If (s1.Position = s1.Length) Then
                            ' On a match the type is returned without adding anything, and xs
                            ' stays unchanged.
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The Finally block closes both streams, also when the loop returns early.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when the namespace is new to the set or no stored schema matched byte for byte.
        xs.Add(dsSchema)
        ' The same type object is returned whether or not the schema was added, so callers cannot
        ' tell the two outcomes apart from the return value.
        Return type
    End Function
    
    ''' <summary>
    ''' Handler signature for the four typed row events of QryForDumpRpt_meisaiDataTable.
    ''' </summary>
    Public Delegate Sub QryForDumpRpt_meisaiRowChangeEventHandler(ByVal sender As Object, ByVal e As QryForDumpRpt_meisaiRowChangeEvent)
    
    ''' <summary>
    ''' Handler signature for the four typed row events of DataTable1DataTable.
    ''' </summary>
    Public Delegate Sub DataTable1RowChangeEventHandler(ByVal sender As Object, ByVal e As DataTable1RowChangeEvent)
    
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
        ''' One row per statement with 68 columns. Two Integer columns come first, then 65 String
        ''' columns, then the Integer 外在入フラグ last. Day counts, points and amounts are held as text,
        ''' so arithmetic or numeric ordering needs a conversion first. As text, "1200" sorts before
        ''' "300".
        ''' </summary>
        Private columnボリューム通し番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Integer column at position 1, directly after ボリューム通し番号. Like position 0, it has no
        ''' MaxLength.
        ''' </summary>
        Private columnレセプト通し番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 2, the first of the 65 String columns. InitClass caps each of them at 50
        ''' characters.
        ''' </summary>
        Private column医療機関コード As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 3 in both Columns and the ItemArray built by AddQryForDumpRpt_meisaiRow.
        ''' </summary>
        Private column医療機関名称 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 4. The value is held as text, so sorting or comparing it follows string rules.
        ''' </summary>
        Private column請求年月 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 5 of the 68.
        ''' </summary>
        Private column患者番号 As Global.System.Data.DataColumn
        
        Private column診療年月 As Global.System.Data.DataColumn
        
        Private column県番号 As Global.System.Data.DataColumn
        
        Private column提出先 As Global.System.Data.DataColumn
        
        Private column用紙種別 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 10. Its getter throws StrongTypingException while the cell is DBNull.
        ''' </summary>
        Private column患者氏名 As Global.System.Data.DataColumn
        
        Private column患者性別 As Global.System.Data.DataColumn
        
        Private column患者生年月日 As Global.System.Data.DataColumn
        
        Private column特記事項 As Global.System.Data.DataColumn
        
        Private column主保険保険者番号 As Global.System.Data.DataColumn
        
        Private column主保険法別番号 As Global.System.Data.DataColumn
        
        Private column主保険被保険者番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 17, between the three main-insurance number columns at 14 to 16 and the three
        ''' 老人保険 columns at 18 to 20.
        ''' </summary>
        Private column給付割合 As Global.System.Data.DataColumn
        
        Private column老人保険負担者番号 As Global.System.Data.DataColumn
        
        Private column老人保険法別番号 As Global.System.Data.DataColumn
        
        Private column老人保険受給者番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Positions 21 to 23 hold the 公費1 trio, and positions 24 to 26 hold the matching 公費2 trio.
        ''' </summary>
        Private column公費1保険者番号 As Global.System.Data.DataColumn
        
        Private column公費1法別番号 As Global.System.Data.DataColumn
        
        Private column公費1被保険者番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 24, the first of the 公費2 trio, which mirrors 公費1 one for one.
        ''' </summary>
        Private column公費2保険者番号 As Global.System.Data.DataColumn
        
        Private column公費2法別番号 As Global.System.Data.DataColumn
        
        Private column公費2被保険者番号 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' The day, point and amount columns from here on are String, not numeric. An empty string
        ''' and DBNull are different values in them.
        ''' </summary>
        Private column主保険診療実日数fromHO As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 28, paired with the fromHO column at position 27.
        ''' </summary>
        Private column主保険診療実日数fromRO As Global.System.Data.DataColumn
        
        Private column公費1診療実日数 As Global.System.Data.DataColumn
        
        Private column公費2診療実日数 As Global.System.Data.DataColumn
        
        Private column主保険分請求点fromHO As Global.System.Data.DataColumn
        
        Private column主保険分請求点fromRO As Global.System.Data.DataColumn
        
        Private column公費1分請求点 As Global.System.Data.DataColumn
        
        Private column公費2分請求点 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 35, the last column before the 一部負担金 groups that start at position 36.
        ''' </summary>
        Private column総請求点 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' This group runs from _12 to _15. The fromRO group after it stops at _14. The field,
        ''' property, parameter, ItemArray position and InitClass order must all change together if
        ''' one is added.
        ''' </summary>
        Private column一部負担金fromHO_12 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 37, the second of the four fromHO columns at positions 36 to 39.
        ''' </summary>
        Private column一部負担金fromHO_13 As Global.System.Data.DataColumn
        
        Private column一部負担金fromHO_14 As Global.System.Data.DataColumn
        
        Private column一部負担金fromHO_15 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 40, the first of the fromRO group at positions 40 to 42.
        ''' </summary>
        Private column一部負担金fromRO_12 As Global.System.Data.DataColumn
        
        Private column一部負担金fromRO_13 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 42, the last of the fromRO group. Its suffix stops at _14, one short of the
        ''' fromHO group.
        ''' </summary>
        Private column一部負担金fromRO_14 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Both public-fund slots carry the same KO_7 to KO_9 set, so the two groups must stay in
        ''' step.
        ''' </summary>
        Private column公費1分一部負担金KO_7 As Global.System.Data.DataColumn
        
        Private column公費1分一部負担金KO_8 As Global.System.Data.DataColumn
        
        Private column公費1分一部負担金KO_9 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 46. The 公費2 group at positions 46 to 48 follows the 公費1 group at positions 43
        ''' to 45.
        ''' </summary>
        Private column公費2分一部負担金KO_7 As Global.System.Data.DataColumn
        
        Private column公費2分一部負担金KO_8 As Global.System.Data.DataColumn
        
        Private column公費2分一部負担金KO_9 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 49. The four 日数 columns run from 49 to 52 and the four 請求円 columns from 53 to
        ''' 56.
        ''' </summary>
        Private column主保険分食事療養日数fromHO As Global.System.Data.DataColumn
        
        Private column主保険分食事療養日数fromRO As Global.System.Data.DataColumn
        
        Private column公費1分食事療養日数 As Global.System.Data.DataColumn
        
        Private column公費2分食事療養日数 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 53, the first of the four 請求円 columns.
        ''' </summary>
        Private column主保険分食事療養請求円fromHO As Global.System.Data.DataColumn
        
        Private column主保険分食事療養請求円fromRO As Global.System.Data.DataColumn
        
        Private column公費1分食事療養請求円 As Global.System.Data.DataColumn
        
        Private column公費2分食事療養請求円 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 57, the last column before the three triplets at positions 58 to 66.
        ''' </summary>
        Private column職務上の事由 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Three parallel triplets follow, numbered 1 to 3, each holding 負担区分, 額 and 日数. The same
        ''' number ties the three values of a triplet together.
        ''' </summary>
        Private column食事療養標準負担額負担区分1 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 59, the middle member of triplet 1 at positions 58 to 60.
        ''' </summary>
        Private column食事療養標準負担額1 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額日数1 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額負担区分2 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額2 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額日数2 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額負担区分3 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Position 65, the middle member of triplet 3. Triplet 2 occupies positions 61 to 63.
        ''' </summary>
        Private column食事療養標準負担額3 As Global.System.Data.DataColumn
        
        Private column食事療養標準負担額日数3 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' 外在入フラグ is the only Integer column after the first two.
        ''' </summary>
        Private column外在入フラグ As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Builds a standalone detail table named QryForDumpRpt_meisai with all 68 columns and no
        ''' rows. The data set's InitClass uses this constructor.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            ' The name is set first because the data set's InitVars finds this table by this exact
            ' name.
            Me.TableName = "QryForDumpRpt_meisai"
            ' BeginInit and EndInit bracket InitClass, so all the column additions count as one
            ' initialization.
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Wraps a source table that holds schema only. It copies the name and the table settings
        ''' but creates no columns, which a later Merge supplies. The source must belong to a data
        ''' set, because the settings below read its DataSet.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            ' The name is copied exactly, so the data set's lookups by name in InitVars find this
            ' wrapper.
            Me.TableName = table.TableName
            ' A setting is copied only where the source table overrides its data set. A table that
            ' inherits the value therefore keeps following whatever data set it joins.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their names, e.g. "ja-JP" against "en-US", not by reference.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix is copied unconditionally, unlike CaseSensitive, Locale and Namespace above.
            Me.Prefix = table.Prefix
            ' MinimumCapacity only preallocates storage. It does not cap the number of rows.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' Restores the table from a serialization payload on its own, for example as part of a
        ''' binary data set payload.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            ' The base constructor restores the columns and rows. InitVars then binds the column
            ' fields to them.
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Each Column property returns the cached DataColumn, which code can use for row indexing,
        ''' sort strings or filter expressions. It is Nothing until InitClass or InitVars has bound
        ''' the field.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ボリューム通し番号Column() As Global.System.Data.DataColumn
            Get
                ' The cached field is returned as it is, so it reflects the columns as of the last
                ' InitClass or InitVars call.
                Return Me.columnボリューム通し番号
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property レセプト通し番号Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnレセプト通し番号
            End Get
        End Property
        
        ''' <summary>
        ''' The row's 医療機関コード property reads its cell through this accessor, at position 2.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 医療機関コードColumn() As Global.System.Data.DataColumn
            Get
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
        
        ''' <summary>
        ''' The column behind the row's 患者氏名 property, at position 10.
        ''' </summary>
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
        
        ''' <summary>
        ''' Position 14, the first of the main-insurance number columns.
        ''' </summary>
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
        
        ''' <summary>
        ''' Position 21. The 公費1 and 公費2 accessors are laid out identically.
        ''' </summary>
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
        ''' Position 27. Like every String column, it has MaxLength 50.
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
        
        ''' <summary>
        ''' Position 35. The value is text, so totals must be converted before any arithmetic.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 総請求点Column() As Global.System.Data.DataColumn
            Get
                Return Me.column総請求点
            End Get
        End Property
        
        ''' <summary>
        ''' Position 36, the start of the fromHO group.
        ''' </summary>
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
        
        ''' <summary>
        ''' Position 40, the start of the fromRO group.
        ''' </summary>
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
        
        ''' <summary>
        ''' Position 43, the start of the 公費1 KO group.
        ''' </summary>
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
        
        ''' <summary>
        ''' Position 49, the first of the 食事療養日数 columns.
        ''' </summary>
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
        
        ''' <summary>
        ''' Position 57, used by the row's 職務上の事由 property.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 職務上の事由Column() As Global.System.Data.DataColumn
            Get
                Return Me.column職務上の事由
            End Get
        End Property
        
        ''' <summary>
        ''' Position 58, the first member of triplet 1.
        ''' </summary>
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
        
        ''' <summary>
        ''' Position 67, the last column. It is typed Integer, not String.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property 外在入フラグColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column外在入フラグ
            End Get
        End Property
        
        ''' <summary>
        ''' Browsable(False) keeps the count out of the property grid.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                ' Counts every entry in Rows, including rows marked Deleted until the changes are
                ' accepted.
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Default lets callers write table(i) as shorthand for Item(i) and get a typed row back.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As QryForDumpRpt_meisaiRow
            Get
                ' An index outside 0 to Count - 1 throws from Rows. The cast holds because every
                ' row of this table is created as QryForDumpRpt_meisaiRow.
                Return CType(Me.Rows(index),QryForDumpRpt_meisaiRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Raised from OnRowChanging, after the handlers of the base RowChanging event.
        ''' </summary>
        Public Event QryForDumpRpt_meisaiRowChanging As QryForDumpRpt_meisaiRowChangeEventHandler
        
        ''' <summary>
        ''' Raised from OnRowChanged after the base RowChanged handlers, for adds, changes, commits
        ''' and rollbacks alike. Handlers tell these apart through the Action of the arguments.
        ''' </summary>
        Public Event QryForDumpRpt_meisaiRowChanged As QryForDumpRpt_meisaiRowChangeEventHandler
        
        ''' <summary>
        ''' Raised from OnRowDeleting, while the row's values can still be read.
        ''' </summary>
        Public Event QryForDumpRpt_meisaiRowDeleting As QryForDumpRpt_meisaiRowChangeEventHandler
        
        ''' <summary>
        ''' Raised from OnRowDeleted once the row is marked Deleted. Reading the row's current
        ''' values in a handler then throws.
        ''' </summary>
        Public Event QryForDumpRpt_meisaiRowDeleted As QryForDumpRpt_meisaiRowChangeEventHandler
        
        ''' <summary>
        ''' Overload for a row the caller has already built, typically through
        ''' NewQryForDumpRpt_meisaiRow, and filled.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddQryForDumpRpt_meisaiRow(ByVal row As QryForDumpRpt_meisaiRow)
            ' The row must come from this table's NewQryForDumpRpt_meisaiRow. A row that already
            ' belongs to a table is refused with an exception.
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Values are placed into ItemArray by position, so the parameter order must match the
        ''' column order in InitClass exactly. If one parameter is moved or dropped, every later
        ''' value lands in the wrong column. The first two parameters and the last one are Integer,
        ''' and the 65 in between are String.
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
            ' NewRow goes through NewRowFromBuilder, so the cast to the typed row holds.
            Dim rowQryForDumpRpt_meisaiRow As QryForDumpRpt_meisaiRow = CType(Me.NewRow,QryForDumpRpt_meisaiRow)
            ' The array holds 68 values, one per column, in InitClass order. An array longer than
            ' the column count is refused.
            Dim columnValuesArray() As Object = New Object() {ボリューム通し番号, レセプト通し番号, 医療機関コード, 医療機関名称, 請求年月, 患者番号, 診療年月, 県番号, 提出先, 用紙種別, 患者氏名, 患者性別, 患者生年月日, 特記事項, 主保険保険者番号, 主保険法別番号, 主保険被保険者番号, 給付割合, 老人保険負担者番号, 老人保険法別番号, 老人保険受給者番号, 公費1保険者番号, 公費1法別番号, 公費1被保険者番号, 公費2保険者番号, 公費2法別番号, 公費2被保険者番号, 主保険診療実日数fromHO, 主保険診療実日数fromRO, 公費1診療実日数, 公費2診療実日数, 主保険分請求点fromHO, 主保険分請求点fromRO, 公費1分請求点, 公費2分請求点, 総請求点, 一部負担金fromHO_12, 一部負担金fromHO_13, 一部負担金fromHO_14, 一部負担金fromHO_15, 一部負担金fromRO_12, 一部負担金fromRO_13, 一部負担金fromRO_14, 公費1分一部負担金KO_7, 公費1分一部負担金KO_8, 公費1分一部負担金KO_9, 公費2分一部負担金KO_7, 公費2分一部負担金KO_8, 公費2分一部負担金KO_9, 主保険分食事療養日数fromHO, 主保険分食事療養日数fromRO, 公費1分食事療養日数, 公費2分食事療養日数, 主保険分食事療養請求円fromHO, 主保険分食事療養請求円fromRO, 公費1分食事療養請求円, 公費2分食事療養請求円, 職務上の事由, 食事療養標準負担額負担区分1, 食事療養標準負担額1, 食事療養標準負担額日数1, 食事療養標準負担額負担区分2, 食事療養標準負担額2, 食事療養標準負担額日数2, 食事療養標準負担額負担区分3, 食事療養標準負担額3, 食事療養標準負担額日数3, 外在入フラグ}
            ' Each String column has a MaxLength of 50, so a value longer than 50 characters is
            ' refused with an exception and the row is not added.
            rowQryForDumpRpt_meisaiRow.ItemArray = columnValuesArray
            ' Adding raises RowChanging and then RowChanged with DataRowAction.Add, so the typed
            ' events below fire here.
            Me.Rows.Add(rowQryForDumpRpt_meisaiRow)
            ' The returned row is already in Rows with RowState Added until the changes are
            ' accepted.
            Return rowQryForDumpRpt_meisaiRow
        End Function
        
        ''' <summary>
        ''' Implementing IEnumerable lets For Each walk the table directly. Items come out as Object
        ''' and need a cast to QryForDumpRpt_meisaiRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            ' The enumeration includes rows in the Deleted state. Reading a column of such a row
            ' throws.
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' Returns an empty copy with the same 68 columns and their settings. Rows are not copied.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The clone's column fields may still refer to columns it no longer holds. InitVars
            ' rebinds them by name to the clone's own columns.
            Dim cln As QryForDumpRpt_meisaiDataTable = CType(MyBase.Clone,QryForDumpRpt_meisaiDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' The base Clone and Copy call this to get an instance of this typed table instead of
            ' a plain DataTable.
            Return New QryForDumpRpt_meisaiDataTable()
        End Function
        
        ''' <summary>
        ''' Called by the serialization constructor, by Clone, and by the data set's InitVars
        ''' whenever the column objects may have been replaced.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' Binds every column field by name. These names must match those in InitClass exactly.
            ' A column that is absent leaves its field Nothing, and the matching property then
            ' returns Nothing.
            Me.columnボリューム通し番号 = MyBase.Columns("ボリューム通し番号")
            ' Lookups are by name, so column order does not matter here, unlike in InitClass.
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
            ' The day and point columns are bound the same way. A renamed column would leave its
            ' field Nothing and its typed property unusable.
            Me.column主保険診療実日数fromHO = MyBase.Columns("主保険診療実日数fromHO")
            Me.column主保険診療実日数fromRO = MyBase.Columns("主保険診療実日数fromRO")
            Me.column公費1診療実日数 = MyBase.Columns("公費1診療実日数")
            Me.column公費2診療実日数 = MyBase.Columns("公費2診療実日数")
            Me.column主保険分請求点fromHO = MyBase.Columns("主保険分請求点fromHO")
            Me.column主保険分請求点fromRO = MyBase.Columns("主保険分請求点fromRO")
            Me.column公費1分請求点 = MyBase.Columns("公費1分請求点")
            Me.column公費2分請求点 = MyBase.Columns("公費2分請求点")
            Me.column総請求点 = MyBase.Columns("総請求点")
            ' The four fromHO columns and the three fromRO columns are bound by their numbered
            ' names.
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
            ' The columns of each triplet are bound separately, so a missing one does not affect
            ' the other two.
            Me.column食事療養標準負担額負担区分1 = MyBase.Columns("食事療養標準負担額負担区分1")
            Me.column食事療養標準負担額1 = MyBase.Columns("食事療養標準負担額1")
            Me.column食事療養標準負担額日数1 = MyBase.Columns("食事療養標準負担額日数1")
            Me.column食事療養標準負担額負担区分2 = MyBase.Columns("食事療養標準負担額負担区分2")
            Me.column食事療養標準負担額2 = MyBase.Columns("食事療養標準負担額2")
            Me.column食事療養標準負担額日数2 = MyBase.Columns("食事療養標準負担額日数2")
            Me.column食事療養標準負担額負担区分3 = MyBase.Columns("食事療養標準負担額負担区分3")
            Me.column食事療養標準負担額3 = MyBase.Columns("食事療養標準負担額3")
            Me.column食事療養標準負担額日数3 = MyBase.Columns("食事療養標準負担額日数3")
            ' The last lookup binds the Integer column at position 67.
            Me.column外在入フラグ = MyBase.Columns("外在入フラグ")
        End Sub
        
        ''' <summary>
        ''' Builds the 68 columns in a fixed order. Only the public constructor calls it. The
        ''' wrapping and serialization constructors get their columns from other sources.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' Column order here is the order AddQryForDumpRpt_meisaiRow relies on and the order in
            ' which columns are written out. MappingType.Element writes each column as a child
            ' element in XML.
            Me.columnボリューム通し番号 = New Global.System.Data.DataColumn("ボリューム通し番号", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            ' A column's position is the number of columns added before it, so this first add
            ' gives position 0.
            MyBase.Columns.Add(Me.columnボリューム通し番号)
            Me.columnレセプト通し番号 = New Global.System.Data.DataColumn("レセプト通し番号", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            ' Position 1. The second Integer column follows the first directly.
            MyBase.Columns.Add(Me.columnレセプト通し番号)
            Me.column医療機関コード = New Global.System.Data.DataColumn("医療機関コード", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            ' Position 2, the first String column. Each String column is created with Nothing as
            ' its expression, so it stores values and computes none.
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
            ' Position 9, at the middle of the identifying text columns.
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
            ' Position 21, the first column of the 公費1 trio.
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
            Me.column主保険診療実日数fromHO = New Global.System.Data.DataColumn("主保険診療実日数fromHO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            ' Position 28, after its fromHO pair at position 27.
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
            Me.column総請求点 = New Global.System.Data.DataColumn("総請求点", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            ' Position 35. Three more points columns come before it at positions 31 to 34.
            MyBase.Columns.Add(Me.column総請求点)
            Me.column一部負担金fromHO_12 = New Global.System.Data.DataColumn("一部負担金fromHO_12", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromHO_12)
            Me.column一部負担金fromHO_13 = New Global.System.Data.DataColumn("一部負担金fromHO_13", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromHO_13)
            Me.column一部負担金fromHO_14 = New Global.System.Data.DataColumn("一部負担金fromHO_14", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromHO_14)
            Me.column一部負担金fromHO_15 = New Global.System.Data.DataColumn("一部負担金fromHO_15", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            ' Position 39, the last of the fromHO group. It has no fromRO counterpart.
            MyBase.Columns.Add(Me.column一部負担金fromHO_15)
            Me.column一部負担金fromRO_12 = New Global.System.Data.DataColumn("一部負担金fromRO_12", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromRO_12)
            Me.column一部負担金fromRO_13 = New Global.System.Data.DataColumn("一部負担金fromRO_13", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column一部負担金fromRO_13)
            Me.column一部負担金fromRO_14 = New Global.System.Data.DataColumn("一部負担金fromRO_14", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            ' Position 42, the end of the fromRO group.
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
            ' Position 48, the end of the two KO groups.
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
            ' Position 57, the single column between the 請求円 group and the triplets.
            MyBase.Columns.Add(Me.column職務上の事由)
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
            ' Position 66, the last String column. Only the Integer flag at position 67 comes
            ' after it.
            MyBase.Columns.Add(Me.column食事療養標準負担額日数3)
            ' 外在入フラグ is an Integer column, like the first two, so no MaxLength is set for it.
            Me.column外在入フラグ = New Global.System.Data.DataColumn("外在入フラグ", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.column外在入フラグ)
            ' MaxLength 50 applies to every String column, and longer text is refused with an
            ' exception. The three Integer columns have no length limit.
            Me.column医療機関コード.MaxLength = 50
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
            ' The day, point and amount columns get the same 50-character cap. Fifty digits of
            ' text exceed what an Integer or Long can hold, so converting an accepted value can
            ' still overflow.
            Me.column主保険診療実日数fromHO.MaxLength = 50
            Me.column主保険診療実日数fromRO.MaxLength = 50
            Me.column公費1診療実日数.MaxLength = 50
            Me.column公費2診療実日数.MaxLength = 50
            Me.column主保険分請求点fromHO.MaxLength = 50
            Me.column主保険分請求点fromRO.MaxLength = 50
            Me.column公費1分請求点.MaxLength = 50
            Me.column公費2分請求点.MaxLength = 50
            Me.column総請求点.MaxLength = 50
            ' The 一部負担金 groups share the same cap, set one column at a time.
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
            ' The triplet columns are capped one by one as well. A new triplet member needs its
            ' own MaxLength line here.
            Me.column食事療養標準負担額負担区分1.MaxLength = 50
            Me.column食事療養標準負担額1.MaxLength = 50
            Me.column食事療養標準負担額日数1.MaxLength = 50
            Me.column食事療養標準負担額負担区分2.MaxLength = 50
            Me.column食事療養標準負担額2.MaxLength = 50
            Me.column食事療養標準負担額日数2.MaxLength = 50
            Me.column食事療養標準負担額負担区分3.MaxLength = 50
            Me.column食事療養標準負担額3.MaxLength = 50
            ' The last String column. 外在入フラグ appears in no MaxLength line because it is Integer.
            Me.column食事療養標準負担額日数3.MaxLength = 50
        End Sub
        
        ''' <summary>
        ''' Use this to build a row field by field before passing it to
        ''' AddQryForDumpRpt_meisaiRow(row). The 68-argument overload does the same in one call.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewQryForDumpRpt_meisaiRow() As QryForDumpRpt_meisaiRow
            ' The new row is detached. It follows the table's schema but is not in Rows until it
            ' is added. Every column starts as DBNull, so every getter throws until its value is
            ' set.
            Return CType(Me.NewRow,QryForDumpRpt_meisaiRow)
        End Function
        
        ''' <summary>
        ''' The builder comes from the base class. The row's constructor caches the typed table it
        ''' receives through it.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' This override is what makes NewRow return the typed row class.
            Return New QryForDumpRpt_meisaiRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            ' The base class uses this type when it creates row arrays, e.g. the result of Select.
            Return GetType(QryForDumpRpt_meisaiRow)
        End Function
        
        ''' <summary>
        ''' Runs for every row change the base class reports, including Add, Change, Commit and
        ''' Rollback.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base method runs first, so handlers on the base RowChanged event run before
            ' handlers on the typed event.
            MyBase.OnRowChanged(e)
            ' The typed event arguments are built only when the typed event has a subscriber.
            If (Not (Me.QryForDumpRpt_meisaiRowChangedEvent) Is Nothing) Then
                ' The cast holds because this table creates only QryForDumpRpt_meisaiRow rows.
                RaiseEvent QryForDumpRpt_meisaiRowChanged(Me, New QryForDumpRpt_meisaiRowChangeEvent(CType(e.Row,QryForDumpRpt_meisaiRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs before a change is applied. An exception thrown by a handler of either event stops
        ''' the change.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Base RowChanging handlers run before the typed event.
            MyBase.OnRowChanging(e)
            If (Not (Me.QryForDumpRpt_meisaiRowChangingEvent) Is Nothing) Then
                RaiseEvent QryForDumpRpt_meisaiRowChanging(Me, New QryForDumpRpt_meisaiRowChangeEvent(CType(e.Row,QryForDumpRpt_meisaiRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs after the row has been marked Deleted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Base RowDeleted handlers run first, then the typed event.
            MyBase.OnRowDeleted(e)
            If (Not (Me.QryForDumpRpt_meisaiRowDeletedEvent) Is Nothing) Then
                RaiseEvent QryForDumpRpt_meisaiRowDeleted(Me, New QryForDumpRpt_meisaiRowChangeEvent(CType(e.Row,QryForDumpRpt_meisaiRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Handlers of the typed Deleting event can still read the row's current values. Once
            ' it is deleted, the current version is gone.
            MyBase.OnRowDeleting(e)
            ' As in the other overrides, the typed arguments are built only when someone listens.
            If (Not (Me.QryForDumpRpt_meisaiRowDeletingEvent) Is Nothing) Then
                RaiseEvent QryForDumpRpt_meisaiRowDeleting(Me, New QryForDumpRpt_meisaiRowChangeEvent(CType(e.Row,QryForDumpRpt_meisaiRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' After removal the row is detached, so AddQryForDumpRpt_meisaiRow(row) can add it again.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveQryForDumpRpt_meisaiRow(ByVal row As QryForDumpRpt_meisaiRow)
            ' Rows.Remove takes the row out of the table, unlike Delete, which only marks it. A
            ' removed row leaves nothing behind for change tracking.
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            ' XmlSchemaProviderAttribute names this method on the class, so it must keep this name
            ' and signature. It describes the table as optional schema content followed by one
            ' diffgram, tagged with namespace and tableTypeName.
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            ' The sequence holds two wildcards in order: zero or more schema elements, then the
            ' diffgram.
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' The throwaway data set supplies both the namespace attribute value and the schema
            ' added to xs.
            Dim ds As DumpRpt_KouhiAriReportDataSet = New DumpRpt_KouhiAriReportDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            ' MinOccurs 0 together with MaxOccurs Decimal.MaxValue is how the schema object model
            ' expresses "unbounded".
            any1.MaxOccurs = Decimal.MaxValue
            ' Lax means content is validated only where a matching schema is known, and passed
            ' over otherwise.
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            ' The second wildcard accepts only elements in the diffgram namespace, which carries
            ' the table's rows.
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' MinOccurs 1 with the default MaxOccurs of 1 requires exactly one diffgram element.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            ' The fixed namespace attribute ties this table type to the namespace set in
            ' InitClass.
            attribute1.FixedValue = ds.Namespace
            ' The namespace attribute is attached to the type itself, so it does not appear in the
            ' sequence.
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            ' The fixed value must stay equal to this class name.
            attribute2.FixedValue = "QryForDumpRpt_meisaiDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            ' The schema registered is the whole data set's, not just this table's. Both table
            ' types and the data set therefore share one schema in xs.
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' The same byte-for-byte check as in GetTypedDataSetSchema keeps an identical schema
            ' from being added twice.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    ' Only schemas in the same target namespace are compared, exactly as in the
                    ' data set's provider.
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' The loop stops at the first differing byte or at the end of s1. Only
                            ' a full run to the end counts as a match.
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' Reaching the end of s1 means every byte matched, so the schema is
                            ' already present and is not added again.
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
            ' The schema is added only when no identical one was found.
            xs.Add(dsSchema)
            ' The table type is returned in both outcomes.
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class DataTable1DataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Holds the report's selection conditions as text in the single column ReportJouken. No
        ''' length limit is set, so the text is not capped at 50 characters like the detail columns.
        ''' </summary>
        Private columnReportJouken As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Builds a standalone DataTable1 with its one column and no rows. The data set's InitClass
        ''' uses this constructor.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            ' The name must stay DataTable1, because the data set's InitVars finds the table by
            ' it.
            Me.TableName = "DataTable1"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Wrapping rule as for the detail table: settings that differ from the source's data set
        ''' are copied, and no column is created. The source must belong to a data set.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' CaseSensitive is copied only when the source table overrides its data set's value.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' Restores the condition table from a serialization payload.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' The base constructor restores the column, and InitVars binds columnReportJouken to
            ' it.
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Returns the cached ReportJouken column. It is Nothing until InitClass or InitVars has
        ''' bound it.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ReportJoukenColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnReportJouken
            End Get
        End Property
        
        ''' <summary>
        ''' Counts every entry in Rows, Deleted rows included, exactly as the detail table's Count
        ''' does.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' An index outside 0 to Count - 1 throws from Rows. Each row here is created as
        ''' DataTable1Row, so the cast holds.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As DataTable1Row
            Get
                Return CType(Me.Rows(index),DataTable1Row)
            End Get
        End Property
        
        ''' <summary>
        ''' The four typed events match the detail table's. They are raised from the overrides
        ''' below, after the base events.
        ''' </summary>
        Public Event DataTable1RowChanging As DataTable1RowChangeEventHandler
        
        Public Event DataTable1RowChanged As DataTable1RowChangeEventHandler
        
        Public Event DataTable1RowDeleting As DataTable1RowChangeEventHandler
        
        Public Event DataTable1RowDeleted As DataTable1RowChangeEventHandler
        
        ''' <summary>
        ''' Adds a row the caller built through NewDataTable1Row. A row that already belongs to a
        ''' table is refused.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddDataTable1Row(ByVal row As DataTable1Row)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Creates, fills and adds a condition row in one call. The single argument goes to
        ''' ReportJouken at position 0, the only column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddDataTable1Row(ByVal ReportJouken As String) As DataTable1Row
            Dim rowDataTable1Row As DataTable1Row = CType(Me.NewRow,DataTable1Row)
            ' A one-element array, matching the single column.
            Dim columnValuesArray() As Object = New Object() {ReportJouken}
            rowDataTable1Row.ItemArray = columnValuesArray
            ' Adding raises the changing and changed events with DataRowAction.Add, so the typed
            ' DataTable1 events fire here.
            Me.Rows.Add(rowDataTable1Row)
            Return rowDataTable1Row
        End Function
        
        ''' <summary>
        ''' Lets For Each walk the rows. Items come out as Object, and Deleted rows are included.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' Returns an empty copy with the ReportJouken column. Rows are not copied.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DataTable1DataTable = CType(MyBase.Clone,DataTable1DataTable)
            ' Rebinds columnReportJouken to the clone's own column.
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' The base Clone and Copy call this, so that they produce a DataTable1DataTable instead of
        ''' a plain table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DataTable1DataTable()
        End Function
        
        ''' <summary>
        ''' Called by the serialization constructor, by Clone, and by the data set's InitVars.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' A table lacking a column named ReportJouken leaves the field Nothing.
            Me.columnReportJouken = MyBase.Columns("ReportJouken")
        End Sub
        
        ''' <summary>
        ''' Adds the single column. Called only from the public constructor.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' No MaxLength is set, so the default of no limit applies.
            Me.columnReportJouken = New Global.System.Data.DataColumn("ReportJouken", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            ' The column sits at position 0.
            MyBase.Columns.Add(Me.columnReportJouken)
        End Sub
        
        ''' <summary>
        ''' The row is detached until AddDataTable1Row(row) adds it.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewDataTable1Row() As DataTable1Row
            ' The new row is detached and its ReportJouken starts as DBNull.
            Return CType(Me.NewRow,DataTable1Row)
        End Function
        
        ''' <summary>
        ''' This override makes NewRow produce DataTable1Row.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DataTable1Row(builder)
        End Function
        
        ''' <summary>
        ''' The base class uses this type when it builds typed row arrays, for example the result of
        ''' Select.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DataTable1Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Base handlers run first. The typed event args are built only when someone
            ' subscribes.
            MyBase.OnRowChanged(e)
            If (Not (Me.DataTable1RowChangedEvent) Is Nothing) Then
                RaiseEvent DataTable1RowChanged(Me, New DataTable1RowChangeEvent(CType(e.Row,DataTable1Row), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs before a change is applied. Base handlers come first, then the typed event when it
        ''' has subscribers.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DataTable1RowChangingEvent) Is Nothing) Then
                RaiseEvent DataTable1RowChanging(Me, New DataTable1RowChangeEvent(CType(e.Row,DataTable1Row), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs after the row is marked Deleted. Its current values can no longer be read.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DataTable1RowDeletedEvent) Is Nothing) Then
                RaiseEvent DataTable1RowDeleted(Me, New DataTable1RowChangeEvent(CType(e.Row,DataTable1Row), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs while the row's values can still be read, before it is marked Deleted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DataTable1RowDeletingEvent) Is Nothing) Then
                RaiseEvent DataTable1RowDeleting(Me, New DataTable1RowChangeEvent(CType(e.Row,DataTable1Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveDataTable1Row(ByVal row As DataTable1Row)
            ' Takes the row out entirely, with no Deleted state left behind.
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Same shape as the detail table's provider, with DataTable1DataTable as the fixed
        ''' tableTypeName.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' A fresh data set supplies the namespace and the schema, both as set by InitClass.
            Dim ds As DumpRpt_KouhiAriReportDataSet = New DumpRpt_KouhiAriReportDataSet()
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
            ' The fixed value must stay equal to this class name.
            attribute2.FixedValue = "DataTable1DataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            ' The whole data set's schema is registered, the same one the other providers add.
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' The same identical-schema check as the other two schema providers.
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
            ' Added only when no byte-identical schema for the namespace was found above.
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
        ''' Typed accessors over one QryForDumpRpt_meisai row. Each getter throws
        ''' StrongTypingException when its column holds DBNull, so check the matching Is...Null
        ''' method first. Each Set...Null method stores DBNull.
        ''' </summary>
        Private tableQryForDumpRpt_meisai As QryForDumpRpt_meisaiDataTable
        
        ''' <summary>
        ''' Invoked from the detail table's NewRowFromBuilder. Friend keeps other assemblies from
        ''' creating rows directly.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The typed table reference is cached so that each property avoids recasting Me.Table.
            ' A row always belongs to the table that created it.
            Me.tableQryForDumpRpt_meisai = CType(Me.Table,QryForDumpRpt_meisaiDataTable)
        End Sub
        
        ''' <summary>
        ''' Integer accessor for position 0. A stored Integer unboxes directly, and DBNull fails as
        ''' the class comment explains.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ボリューム通し番号() As Integer
            Get
                Try 
                    ' CType of DBNull to Integer raises InvalidCastException. It is rethrown as
                    ' StrongTypingException with the original as the inner exception.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.ボリューム通し番号Column),Integer)
                Catch e As Global.System.InvalidCastException
                    ' The message names the table and column, so the failing field can be
                    ' identified from the exception text alone.
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 'ボリューム通し番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                ' The setter stores the boxed Integer. On a row already in the table, this raises
                ' RowChanging and RowChanged with DataRowAction.Change.
                Me(Me.tableQryForDumpRpt_meisai.ボリューム通し番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property レセプト通し番号() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.レセプト通し番号Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 'レセプト通し番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                ' The table declares no key, so two rows may carry the same pair of serial numbers
                ' without any error.
                Me(Me.tableQryForDumpRpt_meisai.レセプト通し番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 医療機関コード() As String
            Get
                Try 
                    ' CType of DBNull to String also throws. An empty string is therefore returned
                    ' as a value, while a missing value always throws.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.医療機関コードColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '医療機関コード' の値は DBNull です。", e)
                End Try
            End Get
            Set
                ' A String longer than 50 characters is refused by the column's MaxLength with an
                ' exception, and the old value stays.
                Me(Me.tableQryForDumpRpt_meisai.医療機関コードColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 医療機関名称() As String
            Get
                Try 
                    ' Only InvalidCastException is translated. Other failures, such as reading a
                    ' row in the Deleted state, pass through unchanged.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.医療機関名称Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '医療機関名称' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.医療機関名称Column) = value
            End Set
        End Property
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 患者番号() As String
            Get
                Try 
                    ' The getter reads the Current version. After a change that is not yet
                    ' accepted, the earlier value is reachable only through the base indexer with
                    ' DataRowVersion.Original.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.患者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '患者番号' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.患者番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 診療年月() As String
            Get
                Try 
                    ' Returns the text exactly as stored. Nothing here trims or checks its format.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.診療年月Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '診療年月' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.診療年月Column) = value
            End Set
        End Property
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 提出先() As String
            Get
                Try 
                    ' Each String getter follows the same pattern: cast, and on DBNull rethrow as
                    ' StrongTypingException naming its column.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.提出先Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '提出先' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.提出先Column) = value
            End Set
        End Property
        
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
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.患者氏名Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '患者氏名' の値は DBNull です。", e)
                End Try
            End Get
            Set
                ' Setting a value of exactly 50 characters is accepted, and 51 characters are
                ' refused.
                Me(Me.tableQryForDumpRpt_meisai.患者氏名Column) = value
            End Set
        End Property
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険保険者番号() As String
            Get
                Try 
                    ' The setters write straight through the cached column, so the typed table
                    ' reference must belong to the same table as the row.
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
                    ' Reads position 16 of the row.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険被保険者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    ' The message is split across two lines only for length. Joined, it reads like
                    ' the messages of the other columns.
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険被保険者番号' の値は DBNull で"& _ 
                            "す。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険被保険者番号Column) = value
            End Set
        End Property
        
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
                ' Stores text only. Any numeric meaning of the value is left to the code that
                ' reads it.
                Me(Me.tableQryForDumpRpt_meisai.給付割合Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 老人保険負担者番号() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.老人保険負担者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '老人保険負担者番号' の値は DBNull で"& _ 
                            "す。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '老人保険法別番号' の値は DBNull で"& _ 
                            "す。", e)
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
                    ' This split falls inside the word DBNull itself. The & joins the halves back
                    ' before the exception is created.
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '老人保険受給者番号' の値は DBNu"& _ 
                            "ll です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.老人保険受給者番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1保険者番号() As String
            Get
                Try 
                    ' Reads position 21 of the row, the start of the 公費1 trio.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1保険者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1保険者番号' の値は DBNull で"& _ 
                            "す。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1法別番号' の値は DBNull で"& _ 
                            "す。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1被保険者番号' の値は DBNu"& _ 
                            "ll です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1被保険者番号Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2保険者番号() As String
            Get
                Try 
                    ' The 公費2 accessors mirror the 公費1 ones column for column.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2保険者番号Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2保険者番号' の値は DBNull で"& _ 
                            "す。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2法別番号' の値は DBNull で"& _ 
                            "す。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2被保険者番号' の値は DBNu"& _ 
                            "ll です。", e)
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
                    ' Returns day counts as text. For example, "7" and "07" are different values
                    ' here even though they stand for the same number.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromHOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険診療実日数fromHO' の値は D"& _ 
                            "BNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromHOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険診療実日数fromRO() As String
            Get
                Try 
                    ' The fromRO value is kept apart from the fromHO value at position 27. Neither
                    ' is derived from the other in this class.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromROColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険診療実日数fromRO' の値は D"& _ 
                            "BNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険診療実日数fromROColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1診療実日数() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1診療実日数Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1診療実日数' の値は DBNull "& _ 
                            "です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2診療実日数' の値は DBNull "& _ 
                            "です。", e)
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
                    ' Points are held as text. Summing them requires converting each value, after
                    ' checking that its cell is not DBNull.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromHOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分請求点fromHO' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromHOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険分請求点fromRO() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromROColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分請求点fromRO' の値は DBN"& _ 
                            "ull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.主保険分請求点fromROColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費1分請求点() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1分請求点Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分請求点' の値は DBNull で"& _ 
                            "す。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分請求点' の値は DBNull で"& _ 
                            "す。", e)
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
                    ' No relation to the other points columns is enforced. The row stores whatever
                    ' text it is given.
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
                    ' The four fromHO accessors differ only in their numeric suffix, from _12 to
                    ' _15.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_12Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromHO_12' の値は DB"& _ 
                            "Null です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 一部負担金fromHO_13() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_13Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromHO_13' の値は DB"& _ 
                            "Null です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromHO_14' の値は DB"& _ 
                            "Null です。", e)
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
                    ' The fromHO group has a _15 accessor, and the fromRO group stops at _14.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_15Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromHO_15' の値は DB"& _ 
                            "Null です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.一部負担金fromHO_15Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 一部負担金fromRO_12() As String
            Get
                Try 
                    ' The fromRO group starts here, at position 40.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.一部負担金fromRO_12Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromRO_12' の値は DB"& _ 
                            "Null です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromRO_13' の値は DB"& _ 
                            "Null です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '一部負担金fromRO_14' の値は DB"& _ 
                            "Null です。", e)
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
                    ' Reads position 43, the first of the 公費1 KO group.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分一部負担金KO_7' の値は DB"& _ 
                            "Null です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分一部負担金KO_8' の値は DB"& _ 
                            "Null です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分一部負担金KO_9' の値は DB"& _ 
                            "Null です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費1分一部負担金KO_9Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 公費2分一部負担金KO_7() As String
            Get
                Try 
                    ' Reads position 46, the first of the 公費2 KO group.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分一部負担金KO_7' の値は DB"& _ 
                            "Null です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分一部負担金KO_8' の値は DB"& _ 
                            "Null です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分一部負担金KO_9' の値は DB"& _ 
                            "Null です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2分一部負担金KO_9Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 主保険分食事療養日数fromHO() As String
            Get
                Try 
                    ' Day counts for meals are stored as text, like the other day columns.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.主保険分食事療養日数fromHOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分食事療養日数fromHO' の値"& _ 
                            "は DBNull です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '主保険分食事療養日数fromRO' の値"& _ 
                            "は DBNull です。", e)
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
                    ' Amounts are stored as text. For example, "1,500" with a comma is accepted as
                    ' is and fails a plain Integer conversion later.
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費1分食事療養請求円' の値は DB"& _ 
                            "Null です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '公費2分食事療養請求円' の値は DB"& _ 
                            "Null です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.公費2分食事療養請求円Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 職務上の事由() As String
            Get
                Try 
                    ' Reads position 57.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.職務上の事由Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '職務上の事由' の値は DBNull で"& _ 
                            "す。", e)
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
                    ' Triplet 1 begins here. Its 額 and 日数 accessors follow directly.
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額1() As String
            Get
                Try 
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額1' の値は DBNu"& _ 
                            "ll です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額日数1' の値は D"& _ 
                            "BNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額負担区分2() As String
            Get
                Try 
                    ' Triplet 2 has the same three accessors as triplet 1.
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額2' の値は DBNu"& _ 
                            "ll です。", e)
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額日数2' の値は D"& _ 
                            "BNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 食事療養標準負担額負担区分3() As String
            Get
                Try 
                    ' Triplet 3 is the last. No fourth triplet exists in the columns or the
                    ' accessors.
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
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額3' の値は DBNu"& _ 
                            "ll です。", e)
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
                    ' Reads position 66, the last String column.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '食事療養標準負担額日数3' の値は D"& _ 
                            "BNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property 外在入フラグ() As Integer
            Get
                Try 
                    ' This column is Integer, so a DBNull value fails the cast exactly as it does
                    ' for the two leading Integer columns.
                    Return CType(Me(Me.tableQryForDumpRpt_meisai.外在入フラグColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'QryForDumpRpt_meisai' にある列 '外在入フラグ' の値は DBNull で"& _ 
                            "す。", e)
                End Try
            End Get
            Set
                ' Stores a boxed Integer. Assigning 0 stores a real value, which is different from
                ' DBNull.
                Me(Me.tableQryForDumpRpt_meisai.外在入フラグColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isボリューム通し番号Null() As Boolean
            ' True only for DBNull. An empty string counts as a value.
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.ボリューム通し番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setボリューム通し番号Null()
            ' After this, the getter throws until a value is set again.
            Me(Me.tableQryForDumpRpt_meisai.ボリューム通し番号Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Call this before reading レセプト通し番号. Its getter cannot return a missing value and throws
        ''' instead.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Isレセプト通し番号Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.レセプト通し番号Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Setレセプト通し番号Null()
            ' Afterwards Isレセプト通し番号Null returns True until a value is set again.
            Me(Me.tableQryForDumpRpt_meisai.レセプト通し番号Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is医療機関コードNull() As Boolean
            ' True only for DBNull. A stored empty string returns False.
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.医療機関コードColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set医療機関コードNull()
            ' Writing DBNull raises the same row change events as any other assignment on an
            ' attached row.
            Me(Me.tableQryForDumpRpt_meisai.医療機関コードColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is医療機関名称Null() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.医療機関名称Column)
        End Function
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is患者氏名Null() As Boolean
            ' Checking before reading avoids the StrongTypingException on a missing name.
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
            ' Reports whether position 16 holds DBNull.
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is主保険診療実日数fromHONull() As Boolean
            ' Lets callers skip a missing day count instead of catching the getter's exception.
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
            ' Useful before converting the total points text to a number.
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.総請求点Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set総請求点Null()
            Me(Me.tableQryForDumpRpt_meisai.総請求点Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is一部負担金fromHO_12Null() As Boolean
            ' Each column of the fromHO group has its own null check, because the columns are
            ' independent.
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
            ' Checks position 43, the start of the 公費1 KO group.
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
            ' Checks position 57.
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.職務上の事由Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set職務上の事由Null()
            Me(Me.tableQryForDumpRpt_meisai.職務上の事由Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is食事療養標準負担額負担区分1Null() As Boolean
            ' Each triplet member is checked on its own. One member being DBNull says nothing
            ' about the other two.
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
            ' Checks position 66, the last String column.
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set食事療養標準負担額日数3Null()
            Me(Me.tableQryForDumpRpt_meisai.食事療養標準負担額日数3Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' 外在入フラグ is Integer, so this check is the only way to tell a missing flag from a stored
        ''' value such as 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is外在入フラグNull() As Boolean
            Return Me.IsNull(Me.tableQryForDumpRpt_meisai.外在入フラグColumn)
        End Function
        
        ''' <summary>
        ''' After this, the 外在入フラグ getter throws until an Integer is assigned again.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set外在入フラグNull()
            Me(Me.tableQryForDumpRpt_meisai.外在入フラグColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class DataTable1Row
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Typed table reference, fixed at construction and used for ReportJoukenColumn.
        ''' </summary>
        Private tableDataTable1 As DataTable1DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            ' The builder ties the row to DataTable1DataTable before the cast below reads
            ' Me.Table.
            MyBase.New(rb)
            ' The cached table reference gives the properties typed column access.
            Me.tableDataTable1 = CType(Me.Table,DataTable1DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ReportJouken() As String
            Get
                Try 
                    ' The single condition text throws StrongTypingException when it is DBNull.
                    ' IsReportJoukenNull tells the two cases apart.
                    Return CType(Me(Me.tableDataTable1.ReportJoukenColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'DataTable1' にある列 'ReportJouken' の値は DBNull です。", e)
                End Try
            End Get
            Set
                ' No MaxLength applies, so text of any length is stored.
                Me(Me.tableDataTable1.ReportJoukenColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' True only for DBNull. An empty condition string counts as a value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsReportJoukenNull() As Boolean
            Return Me.IsNull(Me.tableDataTable1.ReportJoukenColumn)
        End Function
        
        ''' <summary>
        ''' Afterwards the ReportJouken getter throws until text is assigned again.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetReportJoukenNull()
            Me(Me.tableDataTable1.ReportJoukenColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class QryForDumpRpt_meisaiRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Carries the row and the DataRowAction of a typed row event. Both are fixed when the
        ''' arguments are created.
        ''' </summary>
        Private eventRow As QryForDumpRpt_meisaiRow
        
        ''' <summary>
        ''' The action passed in by the table overrides, for example Add, Change or Delete.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' The table overrides create this with the event's row cast to the typed row and the base
        ''' event's action.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As QryForDumpRpt_meisaiRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        ''' <summary>
        ''' Returns the typed row, so handlers need no cast.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As QryForDumpRpt_meisaiRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' Handlers read this to tell an add from a change, commit, rollback or delete.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class DataTable1RowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Carries the row and the DataRowAction of a typed DataTable1 event. Both are fixed when
        ''' the arguments are created.
        ''' </summary>
        Private eventRow As DataTable1Row
        
        ''' <summary>
        ''' The DataRowAction of the DataTable1 event.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Built by DataTable1DataTable's event overrides only when a typed event has subscribers.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As DataTable1Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        ''' <summary>
        ''' Gives handlers the DataTable1Row directly, without a cast.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As DataTable1Row
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' The action tells which kind of change the row went through.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
