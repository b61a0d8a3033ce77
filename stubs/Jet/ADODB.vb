' Stand-in for ADO 2.x (the COM library msado15.dll, interop assembly ADODB): Connection, Command and Recordset as 003
' uses them with the Jet provider, over a SQLite file through JetSqlite.vb. A recordset holds its rows (a static
' cursor); a change is written when Update is called or the cursor moves, a Delete at once; a recordset built with
' Fields.Append and Open() lives in memory only.
Namespace Global.ADODB

    Public Enum CommandTypeEnum
        adCmdUnspecified = -1
        adCmdText = 1
    End Enum

    Public Enum CursorTypeEnum
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum DataTypeEnum
        adInteger = 3
        adVarChar = 200
    End Enum

    Public Class Connection
        Friend Db As Global.JetSqlite.JetDb

        ''' <summary>
        ''' UserID, Password and Options are ignored, unlike ADO, which hands the credentials to the
        ''' provider.
        ''' </summary>
        Public Sub Open(ConnectionString As String, UserID As String, Password As String, Optional Options As Integer = -1)
            Db = Global.JetSqlite.JetDb.Open(ConnectionString)
        End Sub

        Public Sub Close()
            Db.Close()
        End Sub
    End Class

    Public Interface _Command
        Property ActiveConnection As Object
        Property CommandText As String
    End Interface

    Public Class Command
        Implements _Command

        Public Property ActiveConnection As Object Implements _Command.ActiveConnection
        Public Property CommandText As String Implements _Command.CommandText
    End Class

    Public Class Recordset
        Friend Result As New Global.JetSqlite.JetResult
        Private db As Global.JetSqlite.JetDb
        Private ReadOnly deleted As New List(Of Boolean)
        Private position As Integer
        ''' <summary>The row whose changes are not written yet; -1 when none.</summary>
        Private dirty As Integer = -1

        Public ReadOnly Property Fields As New Fields With {.Owner = Me}

        ''' <summary>Opens a recordset built with Fields.Append, without rows.</summary>
        Public Sub Open()
            position = 0
        End Sub

        Public Sub Open(Source As Object, ActiveConnection As Object, CursorType As CursorTypeEnum, LockType As LockTypeEnum, Options As Integer)
            db = DirectCast(ActiveConnection, Connection).Db
            ' CursorType, LockType and Options are ignored, and the rows are read whole and can be
            ' changed, whatever cursor or lock ADO would have been asked for.
            Result = db.Query(CStr(Source), Nothing, True)
            For i As Integer = 0 To Result.Names.Count - 1
                Fields.List.Add(New Field With {.Owner = Me, .Ordinal = i})
            Next
            deleted.AddRange(New Boolean(Result.Rows.Count - 1) {})
            position = 0
        End Sub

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

        Friend Property Value(ordinal As Integer) As Object
            Get
                If position < 0 OrElse EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
                Return Result.Rows(position)(ordinal)
            End Get
            Set(value As Object)
                If position < 0 OrElse EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
                Result.Rows(position)(ordinal) = Result.ToJet(value, ordinal)
                dirty = position
            End Set
        End Property

        Private Function NextRow(from As Integer, direction As Integer) As Integer
            Dim i As Integer = from + direction
            While i >= 0 AndAlso i < deleted.Count AndAlso deleted(i)
                i += direction
            End While
            Return i
        End Function

        Public Sub MoveFirst()
            Update()
            If NextRow(-1, 1) >= Result.Rows.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            position = NextRow(-1, 1)
        End Sub

        Public Sub MoveNext()
            Update()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            position = Math.Min(NextRow(position, 1), Result.Rows.Count)
        End Sub

        Public Sub MovePrevious()
            Update()
            If position < 0 Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            position = Math.Max(NextRow(position, -1), -1)
        End Sub

        ''' <summary>Adds an empty row at the end and makes it current; rowid 0 marks it as not yet in the table.</summary>
        Public Sub AddNew()
            Update()
            Dim row(Result.Names.Count - 1) As Object
            For i As Integer = 0 To row.Length - 1
                row(i) = DBNull.Value
            Next
            Result.Rows.Add(row)
            Result.RowIds.Add(0)
            deleted.Add(False)
            position = Result.Rows.Count - 1
            dirty = position
        End Sub

        Public Sub Update()
            If dirty >= 0 AndAlso db IsNot Nothing Then
                If Result.RowIds(dirty) = 0 Then
                    Result.RowIds(dirty) = db.Insert(Result.Table, Result.Names, Result.Rows(dirty))
                Else
                    db.Update(Result.Table, Result.RowIds(dirty), Result.Names, Result.Rows(dirty))
                End If
            End If
            dirty = -1
        End Sub

        ''' <summary>Deletes the current row; it stays current until the cursor moves.</summary>
        Public Sub Delete()
            If position < 0 OrElse EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            If dirty = position Then dirty = -1
            If db IsNot Nothing AndAlso Result.RowIds(position) <> 0 Then db.Delete(Result.Table, Result.RowIds(position))
            deleted(position) = True
        End Sub

        ''' <summary>Setting Sort ("ID ASC") puts the rows in that order.</summary>
        Public Property Sort As String
            Get
                Return sortText
            End Get
            Set(value As String)
                Update()
                sortText = value
                Dim keep As New List(Of Integer)
                For i As Integer = 0 To Result.Rows.Count - 1
                    If Not deleted(i) Then keep.Add(i)
                Next
                Dim rows As New List(Of Object()), ids As New List(Of Long)
                For Each i As Integer In Result.SortedRows(keep, value)
                    rows.Add(Result.Rows(i))
                    ids.Add(Result.RowIds(i))
                Next
                Result.Rows = rows
                Result.RowIds = ids
                deleted.Clear()
                deleted.AddRange(New Boolean(rows.Count - 1) {})
                position = 0
            End Set
        End Property
        Private sortText As String

        ''' <summary>
        ''' An empty body: the recordset stays usable after Close, unlike ADO, where using a closed
        ''' recordset raises an error.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

    Public Class Fields
        Friend List As New List(Of Field)
        Friend Owner As Recordset

        ''' <summary>A field by name, ignoring case and width.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                ' The index is always taken as a name, so a number such as 0 is looked up as a
                ' field named "0", unlike ADO, which also accepts a field's ordinal.
                Dim i As Integer = Owner.Result.Ordinal(CStr(Index))
                If i < 0 Then Throw New ArgumentException("Item cannot be found in the collection: " & CStr(Index))
                Return List(i)
            End Get
        End Property

        ''' <summary>A field of a recordset that is built in memory.</summary>
        Public Sub Append(Name As String, Type As DataTypeEnum, Optional DefinedSize As Integer = 0)
            Owner.Result.Names.Add(Name)
            ' DefinedSize is ignored and any type other than adInteger is held as String, unlike
            ' ADO, which keeps the appended type and size.
            Owner.Result.Types.Add(If(Type = DataTypeEnum.adInteger, GetType(Integer), GetType(String)))
            List.Add(New Field With {.Owner = Owner, .Ordinal = List.Count})
        End Sub
    End Class

    Public Class Field
        Friend Owner As Recordset
        Friend Ordinal As Integer

        Public Property Value As Object
            Get
                Return Owner.Value(Ordinal)
            End Get
            Set(value As Object)
                Owner.Value(Ordinal) = value
            End Set
        End Property
    End Class

End Namespace
