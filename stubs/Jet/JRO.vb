' Stand-in for JRO (Microsoft Jet and Replication Objects, msjro.dll): JetEngine.CompactDatabase, which writes a
' compacted copy of the source database to the destination, a new file. The SQLite file is copied by VACUUM INTO.
Namespace Global.JRO

    Public Class JetEngine
        Public Sub CompactDatabase(SourceConnection As String, Destconnection As String)
            Dim source As Global.JetSqlite.JetDb = Global.JetSqlite.JetDb.Open(SourceConnection)
            Try
                source.Compact(Destconnection)
            Finally
                source.Close()
            End Try
        End Sub
    End Class

End Namespace
