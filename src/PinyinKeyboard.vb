''' <summary>
''' Turns a text box into a tone-mark typing field that also drives a dictionary lookup on frmMain.
''' Typing a digit from 1 to 4 right after a vowel replaces that vowel with its toned form. The
''' digit is swallowed, and the new text goes into the box through the clipboard. Any other
''' character is first applied by the base text box, with EscapeFlag set so the nested pass skips
''' this logic. Then the box's text filters a DataView over a table in frmMain.ds, which is bound to
''' frmMain.listWords. Enter also calls frmMain.SearchWords.
''' </summary>
Public Class PinyinKeyboard
    Inherits TextBox
    ''' <summary>
    ''' True only while MyBase.WndProc is applying the current character. The base handling routes
    ''' that same character back through ProcessKeyMessage, and the flag makes the nested call go
    ''' straight to MyBase.ProcessKeyMessage instead of running the replacement and filter logic
    ''' again.
    ''' </summary>
    Private EscapeFlag As Boolean
    ''' <summary>
    ''' Handles only character messages; everything else goes to the base handling. A character
    ''' not consumed below is handed to the box before the list is filtered.
    ''' </summary>
    Protected Overrides Function ProcessKeyMessage(ByRef m As System.Windows.Forms.Message) As Boolean
        ' A character message seen while EscapeFlag is set is the nested pass from MyBase.WndProc
        ' further down, so it falls to the Else branch.
        If m.Msg = 258 And Not EscapeFlag Then
            ' At this point Text does not yet contain the character being typed; the filter below
            ' hands it to the box first, so it uses the text as typed.
            Dim Key As Integer = m.WParam.ToInt32()
            ' Holds toned vowels in four blocks of twelve, one block per tone: 0-11 for key 1,
            ' 12-23 for key 2, 24-35 for key 3 and 36-47 for key 4. Each block lists lower/upper
            ' pairs in the order a, e, i, o, u, ü. So tone 3 on "O" uses 24 + 7 = 31, which is Ǒ.
            Dim Ch(48) As String
            ' A new view is built for every character, but it is only given a table and bound to
            ' the list when filtering runs below.
            Dim Data As New DataView
            Dim s As String
            Ch(0) = "ā" : Ch(1) = "Ā"
            Ch(2) = "ē" : Ch(3) = "Ē"
            Ch(4) = "ī" : Ch(5) = "Ī"
            Ch(6) = "ō" : Ch(7) = "Ō"
            Ch(8) = "ū" : Ch(9) = "Ū"
            Ch(10) = "ǖ" : Ch(11) = "Ǖ"
            Ch(12) = "á" : Ch(13) = "Á"
            Ch(14) = "é" : Ch(15) = "É"
            Ch(16) = "í" : Ch(17) = "Í"
            Ch(18) = "ó" : Ch(19) = "Ó"
            Ch(20) = "ú" : Ch(21) = "Ú"
            Ch(22) = "ǘ" : Ch(23) = "Ǘ"
            Ch(24) = "ǎ" : Ch(25) = "Ǎ"
            Ch(26) = "ě" : Ch(27) = "Ě"
            Ch(28) = "ǐ" : Ch(29) = "Ǐ"
            Ch(30) = "ǒ" : Ch(31) = "Ǒ"
            Ch(32) = "ǔ" : Ch(33) = "Ǔ"
            Ch(34) = "ǚ" : Ch(35) = "Ǚ"
            Ch(36) = "à" : Ch(37) = "À"
            Ch(38) = "è" : Ch(39) = "È"
            Ch(40) = "ì" : Ch(41) = "Ì"
            Ch(42) = "ò" : Ch(43) = "Ò"
            Ch(44) = "ù" : Ch(45) = "Ù"
            Ch(46) = "ǜ" : Ch(47) = "Ǜ"
            ' An empty box gets no tone replacement; only a typed character filters it.
            If Len(Text) > 0 Or Key >= 32 Then
                ' With no selection, SelectionStart is the caret index. Mid is 1-based, so
                ' Mid(Text, SelectionStart, 1) is the character just left of the caret. For "ma"
                ' with the caret at 2, that is "a". At position 0 there is no such character, so a
                ' digit is typed and filtered like any other key.
                If SelectionStart > 0 Then
                    Select Case Key
                        ' Tone 1 turns a plain vowel into its macron form. The last two branches
                        ' match a u that already carries tone 1, so pressing 1 twice after u gives
                        ' ǖ.
                        Case Keys.D1
                            If Mid(Text, SelectionStart, 1) = "a" Then
                                ' The new text is everything before the vowel plus the toned
                                ' vowel. For "ma" with the caret at 2, this is "m" & "ā", giving
                                ' "mā". Any text after the caret does not enter s.
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(0)
                                ' The replacement goes through the clipboard. After Clear, Paste
                                ' puts s into the box, so the caret ends after the pasted text.
                                ' The clipboard then holds s instead of its previous content.
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                ' Returning True consumes the digit, so it is never inserted, and
                                ' skips the dictionary filter for this keystroke.
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "A" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(1)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "e" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(2)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "E" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(3)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "i" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(4)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "I" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(5)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "o" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(6)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "O" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(7)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "u" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(8)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "U" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(9)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "ū" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(10)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "Ū" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(11)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            End If
                        ' Tone 2 uses indices 12-23. Pressing 2 again on ú or Ú gives ǘ or Ǘ. A
                        ' vowel not listed here, such as é, falls through, and the digit is
                        ' inserted normally.
                        Case Keys.D2
                            If Mid(Text, SelectionStart, 1) = "a" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(12)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "A" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(13)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "e" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(14)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "E" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(15)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "i" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(16)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "I" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(17)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "o" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(18)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "O" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(19)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "u" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(20)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "U" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(21)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "ú" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(22)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "Ú" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(23)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            End If
                        ' Tone 3 uses indices 24-35. A second 3 on ǔ or Ǔ gives ǚ or Ǚ.
                        Case Keys.D3
                            If Mid(Text, SelectionStart, 1) = "a" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(24)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "A" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(25)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "e" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(26)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "E" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(27)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "i" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(28)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "I" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(29)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "o" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(30)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "O" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(31)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "u" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(32)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "U" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(33)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "ǔ" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(34)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "Ǔ" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(35)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            End If
                        ' Tone 4 uses indices 36-47. A second 4 on ù or Ù gives ǜ or Ǜ. Digits
                        ' other than 1-4 have no Case and go straight to the filter path.
                        Case Keys.D4
                            If Mid(Text, SelectionStart, 1) = "a" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(36)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "A" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(37)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "e" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(38)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "E" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(39)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "i" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(40)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "I" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(41)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "o" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(42)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "O" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(43)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "u" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(44)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "U" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(45)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "ù" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(46)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            ElseIf Mid(Text, SelectionStart, 1) = "Ù" Then
                                s = Mid(Text, 1, SelectionStart - 1) & Ch(47)
                                Clipboard.SetDataObject(s)
                                Me.Clear()
                                Me.Paste()
                                Return True
                            End If
                    End Select
                End If
                ' The box applies the key first; EscapeFlag sends it straight to the base
                ' handling meanwhile.
                EscapeFlag = True
                ' The base procedure inserts the character, or deletes for Backspace, so Text
                ' already reflects the keystroke when the filter below reads it.
                MyBase.WndProc(m)
                ' Reports the message as handled, so the caller does not pass the same character
                ' to default handling a second time.
                ProcessKeyMessage = True
                Try
                    ' A space, or a box left empty (for example after Backspace removed the last
                    ' character), leaves the list bound to whatever filter it had before.
                    If Key <> Keys.Space And Text <> "" Then
                        ' The view is pointed at the dictionary table selected by
                        ' frmMain.DictTable each time, so a change of DictTable takes effect on
                        ' the next keystroke.
                        Data.Table = frmMain.ds.Tables(frmMain.DictTable)
                        ' frmMain.isWordSelect chooses which column is searched: Words when True,
                        ' Transcription otherwise. The Enter branch below follows the same choice.
                        If frmMain.isWordSelect = True Then
                            ' Doubling single quotes keeps the text inside the filter's string
                            ' literal. Text "xi'an" gives Words like '%xi''an%'. Brackets keep a
                            ' typed wildcard or bracket literal. The surrounding % wildcards make
                            ' this a substring match anywhere in the column.
                            Data.RowFilter = "Words like '%" & Regex.Replace(Replace(Text, "'", "''"), "[\[\]*%]", "[$0]") & "%'"
                        Else
                            ' Same escaping and substring match as the Words branch, applied to
                            ' the Transcription column.
                            Data.RowFilter = "Transcription like '%" & Regex.Replace(Replace(Text, "'", "''"), "[\[\]*%]", "[$0]") & "%'"
                        End If
                        ' Binding the fresh view makes listWords show only the rows whose chosen
                        ' column contains the current text.
                        frmMain.listWords.DataSource = Data
                        ' Enter's character code equals Keys.Enter, so pressing Enter filters the
                        ' list and also passes the current text and column name to
                        ' frmMain.SearchWords.
                        If Key = Keys.Enter Then
                            If frmMain.isWordSelect = True Then
                                frmMain.SearchWords(frmMain.DictTable, "Words", Text)
                            Else
                                frmMain.SearchWords(frmMain.DictTable, "Transcription", Text)
                            End If
                        End If
                    End If
                Catch
                    ' Any exception from building the filter, reaching frmMain's data or calling
                    ' SearchWords is caught here, so the keystroke already applied by the box
                    ' stays and the method still returns True.
                    Text = Text
                Finally
                End Try
                ' Cleared after the Try block, so an exception in the filtering or searching still
                ' lets the next character run the full logic.
                EscapeFlag = False
            End If
        Else
            ' Non-character messages, and the nested character pass while EscapeFlag is set, use
            ' the standard text box handling. When the outer If runs but the inner condition is
            ' false, the result stays False, so the caller's default handling processes that
            ' character.
            ProcessKeyMessage = MyBase.ProcessKeyMessage(m)
        End If
    End Function
    Private mTypingStyle As String
    Private LastCh As String
End Class
