Imports LandeVel

Public Class TumoDatabaseTests

    ''' <summary>
    ''' Reads a whole table of the working directory's database, as the program opens it.
    ''' </summary>
    Private Shared Function ReadTable(ByVal strTable As String) As DataTable
        ' This is the same connection string frmMain.OpenDatabase builds, so the test reads the
        ' very file the program writes.
        Dim conn As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & CurDir() & "\data\Database1.accdb;Persist Security Info=False;")
        Dim tables As New DataSet
        conn.Open()
        Try
            Call New OleDbDataAdapter(New OleDbCommand("SELECT * FROM [" & strTable & "]", conn)).Fill(tables, strTable)
        Finally
            conn.Close()
        End Try
        Return tables.Tables(strTable)
    End Function

    <Fact>
    Public Sub DoesDictExistTellsWhetherTheNameIsListed()
        NewWorkDir()
        Dim db As New TumoDatabase
        Assert.True(db.DoesDictExist("PaliEnglish"))
        Assert.False(db.DoesDictExist("no such name"))
    End Sub

    <Fact>
    Public Sub CreateDictMakesANewDictionaryOnly()
        NewWorkDir()
        Dim db As New TumoDatabase
        Assert.True(db.CreateDict("Sanskrit"))
        Dim columns As String() = ReadTable("Sanskrit").Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray()
        ' A new dictionary table is expected to have these nine columns, in this order.
        Assert.Equal({"Id", "DictName", "Words", "Transcription", "Content", "Link", "Audio", "Photo", "Author"}, columns)
        ' CreateDict refuses a name that is already listed and returns False.
        Assert.False(db.CreateDict("PaliEnglish"))
    End Sub

    <Fact>
    Public Sub DeleteTableAndDeleteDictProfileRemoveADictionary()
        NewWorkDir()
        Dim db As New TumoDatabase
        db.DeleteTable("ChineseEnglish")
        ' Reading a dropped table throws, and any exception type satisfies the test.
        Assert.ThrowsAny(Of Exception)(Function() ReadTable("ChineseEnglish"))
        ' Dropping the table leaves the profile row in place; the row goes only through
        ' DeleteDictProfile.
        db.DeleteDictProfile("ChineseEnglish")
        Assert.False(db.DoesDictExist("ChineseEnglish"))
        ' Only the named profile row is removed; the other dictionary stays listed.
        Assert.True(db.DoesDictExist("PaliEnglish"))
    End Sub

End Class
