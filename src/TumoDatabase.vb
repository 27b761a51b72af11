' Runs table-level operations on an Access database file, opening a new OleDb connection for each
' call. DoesDictExist looks up names in the _dict_profile table, and CreateDict uses it to skip
' creating a table that is already registered there. DeleteTable drops a table, and
' DeleteDictProfile removes a profile row as a separate step.
Imports System.Data.OleDb

Public Class TumoDatabase

    Public strKey As Object = "ENCRYPTION_KEY_PLACEHOLDER"

    Public Sub DeleteTable(ByVal strTableName As String)
        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim reader As OleDbDataReader
        ' The path is built from the process's current directory on every call, so changing the
        ' working directory points each method at a different file.
        Dim dbPath As String = CurDir() & "\data\Database1.accdb"
        Dim connString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";Persist Security Info=False;"
        conn = New OleDbConnection()
        conn.ConnectionString = connString
        conn.Open()
        ' A table name can't be passed as a parameter, so it is wrapped in brackets with any ]
        ' doubled; a null name gives empty brackets.
        cmd = New OleDbCommand("DROP TABLE [" & If(strTableName, "").Replace("]", "]]") & "]", conn)
        reader = cmd.ExecuteReader()
        conn.Close()
    End Sub

    Public Sub DeleteDictProfile(ByVal strDictName As String)
        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim reader As OleDbDataReader
        Dim dbPath As String = CurDir() & "\data\Database1.accdb"
        Dim connString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";Persist Security Info=False;"
        conn = New OleDbConnection()
        conn.ConnectionString = connString
        conn.Open()
        cmd = New OleDbCommand("DELETE FROM _dict_profile WHERE DictFile=?", conn)
        ' A null name is sent as an empty string rather than as a null parameter.
        cmd.Parameters.AddWithValue("?", If(strDictName, ""))
        reader = cmd.ExecuteReader()
        conn.Close()
    End Sub

    Public Function DoesDictExist(ByVal strDictNames As String) As Boolean
        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim result As Boolean
        Dim reader As OleDbDataReader
        Dim dbPath As String = CurDir() & "\data\Database1.accdb"
        Dim connString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";Persist Security Info=False;"
        conn = New OleDbConnection()
        conn.ConnectionString = connString
        conn.Open()
        ' Like compares against the raw argument, so any wildcard characters in it act as a
        ' pattern and are not matched literally.
        cmd = New OleDbCommand("SELECT DictTable FROM _dict_profile WHERE DictTable Like ?", conn)
        cmd.Parameters.AddWithValue("?", If(strDictNames, ""))
        reader = cmd.ExecuteReader()
        ' Only whether a first row exists matters here.
        If reader.Read() Then
            result = True
        Else
            result = False
        End If
        conn.Close()
        Return result
    End Function

    ''' <summary>
    ''' Creates the dictionary's table and returns True when DoesDictExist finds no such name;
    ''' returns False when it does.
    ''' </summary>
    Public Function CreateDict(ByVal strTableName As String) As Boolean
        Dim conn As OleDbConnection
        Dim result As Boolean
        ' When the name is already found, result keeps its default False and no table is created.
        If Not DoesDictExist(strTableName) Then
            result = False
            Dim createCmd As OleDbCommand
            Dim dbPath As String = CurDir() & "\data\Database1.accdb"
            Dim sql As String
            Dim connString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";Persist Security Info=False;"
            conn = New OleDbConnection(connString)
            ' Id is an auto-numbered primary key; Words and Transcription are the columns that the
            ' search box filters on.
            sql = "CREATE TABLE [" & If(strTableName, "").Replace("]", "]]") & "] ([Id] COUNTER, [DictName] TEXT(150), [Words] TEXT(250), [Transcription] TEXT(250), [Content] MEMO, [Link] TEXT(150), [Audio] TEXT(150), [Photo] TEXT(150), [Author] TEXT(150),PRIMARY KEY (Id))"
            conn.Open()
            createCmd = New OleDbCommand(sql, conn)
            createCmd.ExecuteNonQuery()
            conn.Close()
            result = True
        End If
        Return result
    End Function

End Class
