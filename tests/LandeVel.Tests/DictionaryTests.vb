Public Class DictionaryTests

    Private Shared Function ListedWords(ByVal main As Global.LandeVel.frmMain) As String()
        Return main.listWords.Items.Cast(Of Object)().Select(Function(item) main.listWords.GetItemText(item)).ToArray()
    End Function

    <Fact>
    Public Sub MainWindowListsTheDictionariesAndTheChosenOnesWords()
        NewWorkDir()
        Dim main As Global.LandeVel.frmMain = ShowMain()
        Try
            Dim names As String() = main.cboDict.Items.Cast(Of Object)().Select(Function(item) main.cboDict.GetItemText(item)).ToArray()
            Assert.Equal({"PaliEnglish", "ChineseEnglish"}, names)
            Assert.Contains("mettā", ListedWords(main))
            main.cboDict.SelectedIndex = 1
            Assert.Equal("ChineseEnglish", main.DictTable)
            Assert.Contains("你好", ListedWords(main))
            Assert.DoesNotContain("mettā", ListedWords(main))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewAndDeleteDictionaryChangeTheChoice()
        NewWorkDir()
        Dim main As Global.LandeVel.frmMain = ShowMain()
        Try
            main.NewDict("Sanskrit")
            Assert.Equal("Sanskrit", main.cboDict.Text)
            Assert.Equal("Sanskrit", main.DictTable)
            Assert.Empty(ListedWords(main))
            main.btnDeleteDict.PerformClick()
            Dim names As String() = main.cboDict.Items.Cast(Of Object)().Select(Function(item) main.cboDict.GetItemText(item)).ToArray()
            Assert.Equal({"PaliEnglish", "ChineseEnglish"}, names)
            Assert.False(New Global.LandeVel.TumoDatabase().DoesDictExist("Sanskrit"))
            Assert.Contains("mettā", ListedWords(main))
            main.btnDeleteDict.PerformClick()
            Assert.Equal("ChineseEnglish", main.cboDict.Text)
            Assert.Contains("你好", ListedWords(main))
        Finally
            main.Close()
        End Try
    End Sub

End Class
