Imports System.Reflection

Public Class KeyboardTests

    ''' <summary>
    ''' Types each character as a WM_CHAR message through the box's own message handling, as a key
    ''' press does.
    ''' </summary>
    Private Shared Sub TypeInto(ByVal box As TextBox, ByVal keys As String)
        ' WndProc is protected on Control, so it is reached by reflection; Invoke dispatches to
        ' the box's own override, so the box's key handling runs.
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each ch As Char In keys
            ' &H102 is WM_CHAR, with the character code in wParam; reading box.Handle makes sure
            ' the window exists first.
            wndProc.Invoke(box, New Object() {Message.Create(box.Handle, &H102, New IntPtr(AscW(ch)), IntPtr.Zero)})
        Next
    End Sub

    <Fact>
    Public Sub PaliTypingTurnsMarkedLettersIntoPali()
        NewWorkDir()
        Dim main As Global.LandeVel.frmMain = ShowMain()
        Try
            ' Index 1 shows the Pali box and hides the others, following the box order in
            ' cboKeyboard_SelectedIndexChanged.
            main.cboKeyboard.SelectedIndex = 1
            TypeInto(main.PalilatinKeyboard1, "~naa.na")
            ' The expected text maps ~n to ñ, aa to ā and .n to ṇ.
            Assert.Equal("ñāṇa", main.PalilatinKeyboard1.Text)
            ' The clipboard is set before the edit and checked after it, so the box's rewrite of
            ' the text is expected to leave the clipboard alone.
            Clipboard.SetText("a copied note")
            main.PalilatinKeyboard1.Text = "mettaxy"
            ' The caret sits after "metta", so the typed "a" joins that a into ā while "xy" stays
            ' after it.
            main.PalilatinKeyboard1.SelectionStart = 5
            TypeInto(main.PalilatinKeyboard1, "a")
            Assert.Equal("mettāxy", main.PalilatinKeyboard1.Text)
            Assert.Equal("a copied note", Clipboard.GetText())
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PinyinTypingTurnsToneDigitsIntoToneMarks()
        NewWorkDir()
        Dim main As Global.LandeVel.frmMain = ShowMain()
        Try
            main.cboKeyboard.SelectedIndex = 2
            ' A tone digit after a syllable puts the mark on its vowel: ma plus tone 3 gives mǎ.
            TypeInto(main.PinyinKeyboard1, "ma3")
            Assert.Equal("mǎ", main.PinyinKeyboard1.Text)
            main.PinyinKeyboard1.Clear()
            TypeInto(main.PinyinKeyboard1, "lu11")
            ' Expected result for u followed by two 1s: ü carrying the first tone mark.
            Assert.Equal("lǖ", main.PinyinKeyboard1.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TypingNarrowsTheWordListByWordsOrTranscription()
        NewWorkDir()
        Dim main As Global.LandeVel.frmMain = ShowMain()
        Try
            ' checkWord1 starts checked, so the English box matches on Words.
            Assert.True(main.isWordSelect)
            TypeInto(main.EnglishUSKeyboard1, "me")
            Assert.Equal({"mettā"}, ListedWords(main))
            TypeInto(main.EnglishUSKeyboard1, vbBack)
            ' After the backspace only "m" is left, and the expected list then holds both words
            ' that contain it.
            Assert.Equal({"dhamma", "mettā"}, ListedWords(main))
            ' Checking the second radio button unchecks checkWord1, whose handler clears
            ' isWordSelect.
            main.checkWord2.Checked = True
            Assert.False(main.isWordSelect)
            main.cboKeyboard.SelectedIndex = 1
            ' The Pali box reads isWordSelect, so "s" is matched against Transcription.
            TypeInto(main.PalilatinKeyboard1, "s")
            Assert.Equal({"saṅgha"}, ListedWords(main))
            main.cboDict.SelectedIndex = 1
            main.cboKeyboard.SelectedIndex = 2
            TypeInto(main.PinyinKeyboard1, "ma")
            ' With ChineseEnglish chosen, "ma" is matched against its Transcription column.
            Assert.Equal({"妈妈"}, ListedWords(main))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EnterShowsTheEntryOrNotFound()
        NewWorkDir()
        Dim main As Global.LandeVel.frmMain = ShowMain()
        Try
            ' vbCr acts as Enter, which is expected to show the entry through SearchWords with the
            ' HTML tags stripped from Content.
            TypeInto(main.EnglishUSKeyboard1, "dhamma" & vbCr)
            Assert.Contains("the teaching; truth; nature", main.txtDetails.Text)
            Assert.DoesNotContain("<", main.txtDetails.Text)
            main.EnglishUSKeyboard1.Clear()
            TypeInto(main.EnglishUSKeyboard1, "xyz" & vbCr)
            ' SearchWords writes the quoted word followed by "not found." when no row matches.
            Assert.Contains("not found", main.txtDetails.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DevanagariBoxConsumesTypedCharacters()
        NewWorkDir()
        Dim main As Global.LandeVel.frmMain = ShowMain()
        Try
            main.cboKeyboard.SelectedIndex = 3
            TypeInto(main.DevanagariKeyboard1, "a")
            ' The Devanagari box is expected to take the typed "a" without adding it to Text.
            Assert.Equal("", main.DevanagariKeyboard1.Text)
        Finally
            main.Close()
        End Try
    End Sub

End Class
