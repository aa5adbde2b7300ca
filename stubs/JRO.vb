' Stand-in for Microsoft Jet and Replication Objects (JRO, msjro.dll), which cannot be had here.
' The ledger is a SQLite file (see OleDb.vb), so JetEngine.CompactDatabase writes a compacted copy of
' the source's Data Source to the destination's Data Source with SQLite's VACUUM INTO. Like JRO it
' throws when the source is missing or is not a database, or when the destination already exists.
' Passwords and Mode in the connection strings are accepted and not used.
Option Strict On
Option Explicit On

Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.JRO

    Public Class JetEngine

        Public Sub CompactDatabase(SourceConnection As String, Destconnection As String)
            Dim destination As String = Global.System.Data.OleDb.OleDbConnection.DataSourceOf(Destconnection)
            If File.Exists(destination) OrElse Directory.Exists(destination) Then
                Throw New IOException("Database '" & destination & "' already exists.")
            End If
            Using source As SqliteConnection = Global.System.Data.OleDb.OleDbConnection.OpenLedger(SourceConnection)
                Using c As SqliteCommand = source.CreateCommand()
                    c.CommandText = "VACUUM INTO @dest"
                    c.Parameters.Add(New SqliteParameter("@dest", Path.GetFullPath(destination)))
                    c.ExecuteNonQuery()
                End Using
                source.Close()
            End Using
        End Sub

    End Class

End Namespace
