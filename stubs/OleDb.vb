' Stand-in for the Microsoft ACE OLE DB provider, which can't be had off Windows: the OleDb classes
' that LandeVel calls, with only the members it calls, handing the work on to SQLite through
' Mono.Data.Sqlite. The database file is the Data Source of the connection string; when it is
' missing, it is made from the .sql file of the same name beside it. '?' parameters bind in the
' order they are added. Compiled in only where the OS is not Windows.
Imports System.IO
Imports Mono.Data.Sqlite

Public Class OleDbConnection
    Public Property ConnectionString As String
    Friend Connection As SqliteConnection

    Public Sub New()
    End Sub

    Public Sub New(ByVal connString As String)
        ConnectionString = connString
    End Sub

    Public Sub Open()
        Dim dbPath As String = ""
        For Each part As String In ConnectionString.Split(";"c)
            Dim pair() As String = part.Split(New Char() {"="c}, 2)
            If pair.Length = 2 AndAlso pair(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                dbPath = pair(1).Trim().Replace("\", "/")
            End If
        Next
        Dim schema As String = Nothing
        If Not File.Exists(dbPath) Then
            schema = File.ReadAllText(Path.ChangeExtension(dbPath, ".sql"))
        End If
        Connection = New SqliteConnection("Data Source=" & dbPath)
        Connection.Open()
        If schema IsNot Nothing Then
            Using create As New SqliteCommand(schema, Connection)
                create.ExecuteNonQuery()
            End Using
        End If
    End Sub

    Public Sub Close()
        Connection.Close()
    End Sub
End Class

Public Class OleDbCommand
    Private ReadOnly command As New SqliteCommand()
    Private ReadOnly oleConnection As OleDbConnection
    Public ReadOnly Parameters As New OleDbParameterCollection(command)

    Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
        command.CommandText = sql
        oleConnection = conn
    End Sub

    ' The connection may be opened after the command is made, so it is joined when the command runs.
    Friend Function JoinConnection() As SqliteCommand
        command.Connection = oleConnection.Connection
        Return command
    End Function

    Public Function ExecuteReader() As OleDbDataReader
        Return New OleDbDataReader(JoinConnection().ExecuteReader())
    End Function

    Public Function ExecuteNonQuery() As Integer
        Return JoinConnection().ExecuteNonQuery()
    End Function
End Class

Public Class OleDbParameterCollection
    Private ReadOnly command As SqliteCommand

    Friend Sub New(ByVal owner As SqliteCommand)
        command = owner
    End Sub

    ' OLE DB binds by position, so the name is not used.
    Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
        command.Parameters.Add(New SqliteParameter() With {.Value = value})
    End Sub
End Class

Public Class OleDbDataReader
    Private ReadOnly reader As SqliteDataReader

    Friend Sub New(ByVal result As SqliteDataReader)
        reader = result
    End Sub

    Public Function Read() As Boolean
        Return reader.Read()
    End Function
End Class

Public Class OleDbDataAdapter
    Private ReadOnly selectCommand As OleDbCommand

    Public Sub New(ByVal cmd As OleDbCommand)
        selectCommand = cmd
    End Sub

    Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Return New SqliteDataAdapter(selectCommand.JoinConnection()).Fill(dataSet, srcTable)
    End Function
End Class
