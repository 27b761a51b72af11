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
    ''' Opens data\Database1.accdb under the working directory.
    ''' </summary>
    Private Function OpenDatabase() As OleDbConnection
        Dim dbPath As String = CurDir() & "\data\Database1.accdb"
        Dim conn As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";Persist Security Info=False;")
        conn.Open()
        Return conn
    End Function

    Private Sub FillTable(ByVal sql As String, ByVal strTable As String)
        Dim conn As OleDbConnection = OpenDatabase()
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

    Private Sub btnNewDict_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewDict.Click
        Dim strName As String = InputBox("Name of the new dictionary:", "New dictionary")
        If strName <> "" Then
            NewDict(strName)
        End If
    End Sub

    ''' <summary>
    ''' Creates the dictionary's table, records it in _dict_profile and lists it as the chosen one;
    ''' says so when the dictionary exists.
    ''' </summary>
    Friend Sub NewDict(ByVal strName As String)
        Dim db As New TumoDatabase
        If db.CreateDict(strName) Then
            Dim conn As OleDbConnection = OpenDatabase()
            Dim cmd As New OleDbCommand("INSERT INTO _dict_profile (DictFile, DictTable) VALUES (?, ?)", conn)
            cmd.Parameters.AddWithValue("?", strName)
            cmd.Parameters.AddWithValue("?", strName)
            cmd.ExecuteNonQuery()
            conn.Close()
            LoadDictList()
            cboDict.SelectedIndex = cboDict.Items.Count - 1
        Else
            MsgBox("The dictionary " & strName & " exists.")
        End If
    End Sub

    ''' <summary>
    ''' Drops the chosen dictionary's table and its _dict_profile row, then lists what is left.
    ''' </summary>
    Private Sub btnDeleteDict_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteDict.Click
        Dim row As DataRowView = TryCast(cboDict.SelectedItem, DataRowView)
        If row Is Nothing Then
            Return
        End If
        Dim db As New TumoDatabase
        db.DeleteTable(DictTable)
        db.DeleteDictProfile(row("DictFile").ToString())
        ' Emptied first, as the list stays bound to it when no dictionary is left.
        ds.Tables(DictTable).Clear()
        ds.Tables.Remove(DictTable)
        LoadDictList()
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
