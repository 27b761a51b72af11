''' <summary>
''' Main window: the dictionary choice, its word list, the keyboard boxes, the Words or
''' Transcription choice, and the entry shown by SearchWords. The keyboard boxes reach it through
''' its default instance.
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
        cboKeyboard.SelectedIndex = 0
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

    ''' <summary>
    ''' Shows the chosen keyboard box for typing; the boxes share one place.
    ''' </summary>
    Private Sub cboKeyboard_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboKeyboard.SelectedIndexChanged
        Dim boxes() As TextBox = {EnglishUSKeyboard1, PalilatinKeyboard1, PinyinKeyboard1, DevanagariKeyboard1}
        For i As Integer = 0 To boxes.Length - 1
            boxes(i).Visible = (i = cboKeyboard.SelectedIndex)
        Next
        boxes(cboKeyboard.SelectedIndex).Focus()
    End Sub

    ''' <summary>
    ''' The English box reads the radio buttons, the other boxes read isWordSelect.
    ''' </summary>
    Private Sub checkWord1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkWord1.CheckedChanged
        isWordSelect = checkWord1.Checked
    End Sub

    Private Sub listWords_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles listWords.SelectedIndexChanged
        Dim row As DataRowView = TryCast(listWords.SelectedItem, DataRowView)
        If row IsNot Nothing Then
            SearchWords(DictTable, "Words", row("Words").ToString())
        End If
    End Sub

    ''' <summary>
    ''' Shows in the details box each entry of strTable whose strField equals strWord: its Words,
    ''' its Transcription and its Content as text; a short line when there is none.
    ''' </summary>
    Public Sub SearchWords(ByVal strTable As String, ByVal strField As String, ByVal strWord As String)
        Dim html As New DicHTML
        Dim entries As String = ""
        For Each row As DataRow In ds.Tables(strTable).Rows
            If row(strField).ToString() = strWord Then
                html.ShowDetailsDic = row("Content").ToString()
                entries &= row("Words").ToString() & "   " & row("Transcription").ToString() & vbCrLf & html.StripTags(html.ShowDetailsDic) & vbCrLf & vbCrLf
            End If
        Next
        If entries = "" Then
            entries = """" & strWord & """ not found."
        End If
        txtDetails.Text = entries
    End Sub

End Class
