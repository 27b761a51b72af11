''' <summary>
''' Each test starts in a fresh working directory and drives frmMain through its default instance.
''' Choosing a dictionary rebinds listWords to that dictionary's table, which is loaded into ds on
''' first use. NewDict selects the last listed item. Each delete drops the chosen table and its
''' profile row, then reloads the list, and the tests expect the first remaining dictionary to
''' become the choice.
''' </summary>
Public Class DictionaryTests

    <Fact>
    Public Sub MainWindowListsTheDictionariesAndTheChosenOnesWords()
        NewWorkDir()
        Dim main As Global.LandeVel.frmMain = ShowMain()
        Try
            Assert.Equal({"PaliEnglish", "ChineseEnglish"}, ListedDictionaries(main))
            Assert.Contains("mettā", ListedWords(main))
            ' Setting the index raises SelectedIndexChanged, which fills ChineseEnglish into ds
            ' and rebinds listWords, so the Pali words disappear.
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
            ' The button deletes whatever is chosen, which NewDict made Sanskrit.
            main.btnDeleteDict.PerformClick()
            Assert.Equal({"PaliEnglish", "ChineseEnglish"}, ListedDictionaries(main))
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
