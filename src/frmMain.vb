''' <summary>
''' Main window: the dictionary word list, the Words or Transcription choice, and the entry shown
''' by SearchWords. The keyboard boxes reach it through its default instance.
''' </summary>
Public Class frmMain

    Public ds As New DataSet
    Public DictTable As String
    Public isWordSelect As Boolean

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim io As New IOBeldaren
        io.CheckFolder()
    End Sub

    Public Sub SearchWords(ByVal strTable As String, ByVal strField As String, ByVal strWord As String)
    End Sub

End Class
