Imports System
Imports System.Windows.Forms
Public Class EnglishUSKeyboard
    Inherits TextBox


    Private EscapeFlag As Boolean
    Private mTypingStyle As String
    Private LastCh As String

    ''' <summary>
    ''' Runs before the base box handles the key, so Text lacks the character being typed.
    ''' </summary>
    Protected Overrides Function ProcessKeyMessage(ByRef m As Message) As Boolean
        If m.Msg <> 258 Or EscapeFlag Then
            Return MyBase.ProcessKeyMessage(m)
        End If
        Dim ch As Integer = m.WParam.ToInt32()
        ' The box applies the key first, so the list below is filtered with the text as typed.
        ' EscapeFlag sends the key straight to the base handling meanwhile.
        EscapeFlag = True
        MyBase.WndProc(m)
        EscapeFlag = False
        Try
            Dim dv As DataView = New DataView
            dv.Table = frmMain.ds.Tables(frmMain.DictTable)

            If frmMain.checkWord1.Checked Then
                ' Doubled quotes keep the filter literal closed, and brackets keep a typed
                ' wildcard or bracket literal; % on both sides matches anywhere in the column.
                dv.RowFilter = ("Words like '%" _
                                + (Regex.Replace(MyBase.Text.Replace("'", "''"), "[\[\]*%]", "[$0]") + "%'"))
                frmMain.listWords.DataSource = dv
            ElseIf frmMain.checkWord2.Checked Then
                dv.RowFilter = ("Transcription like '%" _
                                + (Regex.Replace(MyBase.Text.Replace("'", "''"), "[\[\]*%]", "[$0]") + "%'"))
                frmMain.listWords.DataSource = dv
            End If

            ' Enter arrives as character code 13, equal to Keys.Enter.
            If (ch = Keys.Enter) Then
                If frmMain.checkWord1.Checked Then
                    frmMain.SearchWords(frmMain.DictTable, "Words", MyBase.Text)
                ElseIf frmMain.checkWord2.Checked Then
                    frmMain.SearchWords(frmMain.DictTable, "Transcription", MyBase.Text)
                End If
            End If

        Catch ex As Exception
            ' Any failure is swallowed; the box keeps its text.
            MyBase.Text = MyBase.Text
        Finally

        End Try
        Return True


    End Function
End Class
