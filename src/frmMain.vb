''' <summary>
''' Main window: the dictionary choice, its word list, the Words or Transcription choice, and the
''' entry shown by SearchWords. The keyboard boxes reach it through its default instance.
''' </summary>
Public Class frmMain

    Public ds As New DataSet
    Public DictTable As String
    Public isWordSelect As Boolean

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim io As New IOBeldaren
        frmPleaseWait.Show()
        frmPleaseWait.Refresh()
        io.CheckFolder()
        LoadDictList()
        frmPleaseWait.Close()
    End Sub

    ''' <summary>
    ''' Fills ds under strTable with the rows of sql, from data\Database1.accdb under the working
    ''' directory.
    ''' </summary>
    Private Sub FillTable(ByVal sql As String, ByVal strTable As String)
        Dim dbPath As String = CurDir() & "\data\Database1.accdb"
        Dim conn As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";Persist Security Info=False;")
        conn.Open()
        Dim adapter As New OleDbDataAdapter(New OleDbCommand(sql, conn))
        adapter.Fill(ds, strTable)
        conn.Close()
    End Sub

    Private Sub LoadDictList()
        If ds.Tables.Contains("_dict_profile") Then
            ds.Tables.Remove("_dict_profile")
        End If
        FillTable("SELECT DictFile, DictTable FROM _dict_profile", "_dict_profile")
        cboDict.DataSource = ds.Tables("_dict_profile")
    End Sub

    ''' <summary>
    ''' Loads the chosen dictionary's table into ds under its own name, once, and lists its words.
    ''' </summary>
    Private Sub cboDict_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDict.SelectedIndexChanged
        Dim row As DataRowView = TryCast(cboDict.SelectedItem, DataRowView)
        If row Is Nothing Then
            Return
        End If
        DictTable = row("DictTable").ToString()
        If Not ds.Tables.Contains(DictTable) Then
            FillTable("SELECT * FROM [" & DictTable.Replace("]", "]]") & "]", DictTable)
        End If
        listWords.DataSource = ds.Tables(DictTable)
    End Sub

    Public Sub SearchWords(ByVal strTable As String, ByVal strField As String, ByVal strWord As String)
    End Sub

End Class
