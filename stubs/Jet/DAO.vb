' Stand-in for DAO 3.6 (the COM library dao360.dll, Microsoft.Office.Interop.Access.Dao): the objects that 003 reaches
' from New DAO.DBEngineClass, over a SQLite file through JetSqlite.vb. Recordsets hold their rows; AddNew, Edit,
' Update and Delete write through at once, finding the row by its rowid.
Namespace Global.DAO

    Public Enum DataTypeEnum
        dbDouble = 7
        dbText = 10
    End Enum

    Public Interface DBEngine
        Function OpenDatabase(Name As String) As Database
    End Interface

    Public Class DBEngineClass
        Implements DBEngine

        Public Function OpenDatabase(Name As String) As Database Implements DBEngine.OpenDatabase
            Return New Database With {.Db = Global.JetSqlite.JetDb.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Name)}
        End Function
    End Class

    Public Class Database
        Friend Db As Global.JetSqlite.JetDb

        ''' <summary>A table name opens the table, anything else is run as a query.</summary>
        Public Function OpenRecordset(Name As String) As Recordset
            ' Any name with a space is run as SQL, so a table whose name has a space is not opened
            ' as a table, unlike DAO, which opens a table of that name.
            Dim sql As String = If(Name.Trim().Contains(" "), Name, "SELECT * FROM [" & Name.Trim() & "]")
            Return New Recordset(Db, Db.Query(sql, Nothing, True))
        End Function

        Public ReadOnly Property TableDefs As TableDefs
            Get
                Return New TableDefs With {.Db = Db}
            End Get
        End Property

        Public Function CreateTableDef(Name As String) As TableDef
            Return New TableDef With {.Name = Name, .Db = Db}
        End Function

        Public Sub Close()
            Db.Close()
        End Sub
    End Class

    Public Class TableDefs
        Implements IEnumerable

        Friend Db As Global.JetSqlite.JetDb

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of TableDef)
            For Each row As Object() In Db.Query("SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite!_%' ESCAPE '!'", Nothing, False).Rows
                list.Add(New TableDef With {.Name = CStr(row(0)), .Db = Db})
            Next
            Return list.GetEnumerator()
        End Function

        Public Sub Delete(Name As String)
            Db.Execute("DROP TABLE [" & Name & "]", Nothing)
        End Sub

        ''' <summary>Creates the table with the fields appended to the TableDef.</summary>
        Public Sub Append([Object] As TableDef)
            Dim columns As New List(Of String)
            For Each f As Field In [Object].Fields
                ' Each field that is not dbText becomes a DOUBLE column, unlike DAO, which creates
                ' each column with the field's own type.
                columns.Add("[" & f.Name & "] " & If(f.Type = DataTypeEnum.dbText, "TEXT", "DOUBLE"))
            Next
            Db.Execute("CREATE TABLE [" & [Object].Name & "] (" & String.Join(", ", columns) & ")", Nothing)
        End Sub
    End Class

    Public Class TableDef
        Friend Db As Global.JetSqlite.JetDb
        Public Property Name As String
        Public ReadOnly Property Fields As New Fields

        Public ReadOnly Property Indexes As Indexes
            Get
                Return New Indexes With {.Table = Me}
            End Get
        End Property

        Public Function CreateField(Name As String, Type As DataTypeEnum) As Field
            Return New Field With {.Name = Name, .Type = Type}
        End Function

        Public Function CreateIndex(Name As String) As Index
            Return New Index With {.Name = Name}
        End Function
    End Class

    Public Class Index
        Public Property Name As String
        Public ReadOnly Property Fields As New Fields

        Public Function CreateField(Name As String) As Field
            Return New Field With {.Name = Name}
        End Function
    End Class

    Public Class Indexes
        Friend Table As TableDef

        ''' <summary>Creates the index on the appended table.</summary>
        Public Sub Append([Object] As Index)
            Dim columns As New List(Of String)
            For Each f As Field In [Object].Fields
                columns.Add("[" & f.Name & "]")
            Next
            Table.Db.Execute("CREATE INDEX [" & [Object].Name & "] ON [" & Table.Name & "] (" & String.Join(", ", columns) & ")", Nothing)
        End Sub

        ''' <summary>
        ''' An empty body: unlike DAO, nothing is read again.
        ''' </summary>
        Public Sub Refresh()
        End Sub
    End Class

    Public Class Fields
        Implements IEnumerable

        Friend List As New List(Of Field)
        Friend Owner As Recordset

        ''' <summary>A field by name, ignoring case and width.</summary>
        Default Public ReadOnly Property Item(Name As String) As Field
            Get
                ' The key is always taken as a name, so an ordinal such as 0 is looked up as a
                ' field named "0", unlike DAO, which also accepts a field's position.
                Dim i As Integer = Owner.Result.Ordinal(Name)
                If i < 0 Then Throw New ArgumentException("Item not found in this collection: " & Name)
                Return List(i)
            End Get
        End Property

        Public Sub Append([Object] As Field)
            List.Add([Object])
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    ''' <summary>A field definition (TableDef, Index) or a column of a recordset's current row.</summary>
    Public Class Field
        Public Property Name As String
        Friend Type As DataTypeEnum
        Friend Owner As Recordset
        Friend Ordinal As Integer

        Public Property Value As Object
            Get
                ' Unlike DAO, which raises an error when a deleted current record is read, this
                ' returns the deleted row's values until the cursor moves.
                Return Owner.Row(Ordinal)
            End Get
            Set(value As Object)
                If Owner.Buffer Is Nothing Then Throw New InvalidOperationException("Update or CancelUpdate without AddNew or Edit.")
                Owner.Buffer(Ordinal) = Owner.Result.ToJet(value, Ordinal)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The rows of a table or query. Delete leaves the cursor on the deleted row and moving skips it; RecordCount
    ''' counts the rows that are not deleted.
    ''' </summary>
    Public Class Recordset
        Friend Result As Global.JetSqlite.JetResult
        Private ReadOnly db As Global.JetSqlite.JetDb
        Private ReadOnly deleted As New List(Of Boolean)
        Private position As Integer
        ''' <summary>The row being added (AddNew) or edited (Edit); Nothing otherwise.</summary>
        Friend Buffer As Object()
        Private adding As Boolean

        Public ReadOnly Property Fields As New Fields With {.Owner = Me}
        Public Property Sort As String

        Friend Sub New(db As Global.JetSqlite.JetDb, result As Global.JetSqlite.JetResult)
            Me.db = db
            Me.Result = result
            For i As Integer = 0 To result.Names.Count - 1
                Fields.List.Add(New Field With {.Name = result.Names(i), .Owner = Me, .Ordinal = i})
            Next
            deleted.AddRange(New Boolean(result.Rows.Count - 1) {})
            position = NextRow(-1, 1)
        End Sub

        Default Public ReadOnly Property Item(Name As String) As Field
            Get
                Return Fields(Name)
            End Get
        End Property

        Friend ReadOnly Property Row As Object()
            Get
                If Buffer IsNot Nothing Then Return Buffer
                If EOF Then Throw New InvalidOperationException("No current record.")
                Return Result.Rows(position)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return position >= Result.Rows.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return deleted.FindAll(Function(d) Not d).Count
            End Get
        End Property

        Private Function NextRow(from As Integer, direction As Integer) As Integer
            Dim i As Integer = from + direction
            While i >= 0 AndAlso i < deleted.Count AndAlso deleted(i)
                i += direction
            End While
            Return i
        End Function

        Private Sub MoveTo(i As Integer)
            Buffer = Nothing
            If i < 0 OrElse i >= Result.Rows.Count Then Throw New InvalidOperationException("No current record.")
            position = i
        End Sub

        Public Sub MoveFirst()
            MoveTo(NextRow(-1, 1))
        End Sub

        Public Sub MoveLast()
            MoveTo(NextRow(Result.Rows.Count, -1))
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("No current record.")
            Buffer = Nothing
            position = Math.Min(NextRow(position, 1), Result.Rows.Count)
        End Sub

        Public Sub AddNew()
            Buffer = New Object(Result.Names.Count - 1) {}
            For i As Integer = 0 To Buffer.Length - 1
                Buffer(i) = DBNull.Value
            Next
            adding = True
        End Sub

        Public Sub Edit()
            Buffer = DirectCast(Row.Clone(), Object())
            adding = False
        End Sub

        Public Sub Update()
            If Buffer Is Nothing Then Throw New InvalidOperationException("Update or CancelUpdate without AddNew or Edit.")
            If adding Then
                Result.RowIds.Add(db.Insert(Result.Table, Result.Names, Buffer))
                Result.Rows.Add(Buffer)
                deleted.Add(False)
                If position >= Result.Rows.Count - 1 Then position = Result.Rows.Count
            Else
                db.Update(Result.Table, Result.RowIds(position), Result.Names, Buffer)
                Result.Rows(position) = Buffer
            End If
            Buffer = Nothing
        End Sub

        Public Sub Update(UpdateType As Integer, Force As Boolean)
            ' UpdateType and Force are ignored, unlike DAO, which uses them for batch updates and
            ' for overwriting changes made by others.
            Update()
        End Sub

        Public Sub Delete()
            If EOF Then Throw New InvalidOperationException("No current record.")
            db.Delete(Result.Table, Result.RowIds(position))
            deleted(position) = True
        End Sub

        ''' <summary>A new recordset of the rows that are not deleted, in the order that Sort names ("a ASC, b DESC").</summary>
        Public Function OpenRecordset() As Recordset
            Dim sorted As New Global.JetSqlite.JetResult With {.Names = Result.Names, .Types = Result.Types, .Table = Result.Table}
            Dim order As New List(Of Integer)
            For i As Integer = 0 To Result.Rows.Count - 1
                If Not deleted(i) Then order.Add(i)
            Next
            order = Result.SortedRows(order, Sort)
            For Each i As Integer In order
                sorted.Rows.Add(Result.Rows(i))
                sorted.RowIds.Add(Result.RowIds(i))
            Next
            Return New Recordset(db, sorted)
        End Function

        ''' <summary>
        ''' An empty body: the recordset stays usable after Close, unlike DAO, where using a closed
        ''' recordset raises an error.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

End Namespace
