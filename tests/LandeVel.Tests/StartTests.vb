''' <summary>
''' These tests check startup in a fresh working directory. Showing the main window is expected to
''' create the data, dic, img and lang folders. LanguageFileExits is expected to find
''' lang\lang-default.ini only once that file exists.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensAndMakesItsFolders()
        Dim dir As String = NewWorkDir()
        Dim main As Global.LandeVel.frmMain = ShowMain()
        Try
            Assert.True(main.Visible)
            For Each name As String In {"data", "dic", "img", "lang"}
                Assert.True(Directory.Exists(Path.Combine(dir, name)), name)
            Next
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LanguageFileExitsFindsTheDefaultLanguageFile()
        Dim dir As String = NewWorkDir()
        Dim io As New Global.LandeVel.IOBeldaren
        Assert.False(io.LanguageFileExits())
        Directory.CreateDirectory(Path.Combine(dir, "lang"))
        File.WriteAllText(Path.Combine(dir, "lang", "lang-default.ini"), "")
        Assert.True(io.LanguageFileExits())
        ' LanguagePath is expected to be CurDir joined with a backslash, so the test builds it the
        ' same way.
        Assert.Equal(CurDir() & "\lang\lang-default.ini", io.LanguagePath)
    End Sub

End Class
