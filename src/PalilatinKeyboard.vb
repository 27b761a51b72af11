''' <summary>
''' Text box that turns two-key sequences typed before the caret into diacritic letters, and
''' otherwise filters the main form's word list by its text. ProcessKeyMessage compares the
''' character left of the caret with the typed key; on a match it replaces that character with the
''' combined letter and stops. Otherwise it lets the base window procedure insert the key, then
''' binds frmMain.listWords to a DataView over frmMain.ds filtered on the Words or Transcription
''' column, and Enter also calls frmMain.SearchWords. EscapeFlag is the only field the method reads
''' or writes.
''' </summary>
Public Class PalilatinKeyboard
    Inherits TextBox
    ''' <summary>
    ''' Set True only while the base window procedure handles the character, so any call back into
    ''' ProcessKeyMessage during that call goes straight to the base handling instead of converting
    ''' or filtering again; cleared after the filter block.
    ''' </summary>
    Dim EscapeFlag As Boolean
    Dim mTypingStyle As String
    Dim LastCh As String

    ''' <summary>
    ''' Runs before the text box handles the key, so Me.Text here does not yet include the character
    ''' being typed; the list filter below first hands the key to the box, so it reflects the text
    ''' as typed.
    ''' </summary>
    Protected Overrides Function ProcessKeyMessage( _
       ByRef m As Message) As Boolean
        Dim sText As String

        Dim nKeyCode As Integer
        ' Only WM_CHAR messages that arrive while EscapeFlag is False are intercepted; key-down,
        ' key-up and all other messages, and any message during the base call below, fall to the
        ' Else branch.
        If m.Msg = &H102 And Not EscapeFlag Then ' WM_CHAR
            ' For WM_CHAR, WParam is the character code, for example 97 for a typed "a" and 65 for
            ' "A".
            nKeyCode = m.WParam.ToInt32()
            ' Replacement letters in lowercase/uppercase pairs: each even index holds the
            ' lowercase form and the next odd index its capital, so ā is 0 and Ā is 1.
            Dim arrChr(29) As String
            ' A fresh view is made on every intercepted character and bound to the list below,
            ' replacing the one from the previous key.
            Dim dvAutoComplete As New DataView
            'Intercept the Key press
            arrChr(0) = "ā"
            arrChr(1) = "Ā"
            arrChr(2) = "ī"
            arrChr(3) = "Ī"
            arrChr(4) = "ū"
            arrChr(5) = "Ū"
            arrChr(6) = "ṅ"
            arrChr(7) = "Ṅ"
            arrChr(8) = "ṃ"
            arrChr(9) = "Ṃ"
            arrChr(10) = "ñ"
            arrChr(11) = "Ñ"
            arrChr(12) = "ṭ"
            arrChr(13) = "Ṭ"
            arrChr(14) = "ḍ"
            arrChr(15) = "Ḍ"
            arrChr(16) = "ṇ"
            arrChr(17) = "Ṇ"
            arrChr(18) = "ḷ"
            arrChr(19) = "Ḷ"
            arrChr(20) = "ṛ"
            arrChr(21) = "Ṛ"
            arrChr(22) = "ṣ"
            arrChr(23) = "Ṣ"
            arrChr(24) = "ṝ"
            arrChr(25) = "Ṝ"
            arrChr(26) = "ś"
            arrChr(27) = "Ś"
            arrChr(28) = "ḹ"
            arrChr(29) = "Ḹ"
            ' With an empty box only a typed character runs below, and it filters the list
            ' without converting.
            If Me.TextLength <> 0 Or nKeyCode >= 32 Then
                ' A conversion needs a character before the caret; with the caret at 0 no case is
                ' checked and the key is simply typed and filtered. Mid is 1-based, so Mid(Text,
                ' SelectionStart, 1) is the character just left of the caret: for "ka" with the
                ' caret at 2 it is "a".
                If Me.SelectionStart > 0 Then
                    ' Each case compares that preceding character with its prefix; when none
                    ' matches, the Select Case falls through and the key is typed normally below.
                    ' Worked example: text "ka", caret 2, key 97 ("a"): the preceding "a" matches,
                    ' sText is "k" & "ā" = "kā", and pasting it over the first two characters
                    ' leaves "kā" with the caret at 2.
                    Select Case nKeyCode
                        Case 97
                            If Mid(Me.Text, Me.SelectionStart, 1) = "a" Then
                                ' Keeps everything before that character and appends the new
                                ' letter. With the caret at 1 the kept part is empty.
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(0)
                                ' The rebuilt text replaces all before the caret, so the text after
                                ' it stays, the caret follows the new letter and the clipboard is
                                ' left alone.
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ' True marks the character as handled so it is not also inserted;
                                ' Exit Function skips the filtering below, so a conversion does
                                ' not refresh the list until the next key that is not converted.
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        ' Capital vowels follow the same rule with their capital prefix and the
                        ' odd index of the pair; the i, I, u and U cases below repeat it for
                        ' indices 2 to 5.
                        Case 65
                            If Mid(Me.Text, Me.SelectionStart, 1) = "A" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(1)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 105
                            If Mid(Me.Text, Me.SelectionStart, 1) = "i" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(2)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 73
                            If Mid(Me.Text, Me.SelectionStart, 1) = "I" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(3)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 117
                            If Mid(Me.Text, Me.SelectionStart, 1) = "u" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(4)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 85
                            If Mid(Me.Text, Me.SelectionStart, 1) = "U" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(5)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        ' Lowercase n takes one of three prefixes, each consumed by the
                        ' conversion: a double quote gives index 6 (ṅ), a tilde index 10 (ñ), a
                        ' period index 16 (ṇ). The """" literal is a single double-quote
                        ' character.
                        Case 110
                            If Mid(Me.Text, Me.SelectionStart, 1) = """" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(6)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "~" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(10)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(16)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        ' Capital N uses the same three prefixes with the odd indices 7, 11 and
                        ' 17.
                        Case 78
                            If Mid(Me.Text, Me.SelectionStart, 1) = """" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(7)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "~" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(11)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(17)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        ' From here on a period typed before the consonant marks the dotted form:
                        ' "." then "m" becomes ṃ, and "." then "M" becomes Ṃ; t, d, l, r and s
                        ' follow the same rule.
                        Case 109
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(8)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 77
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(9)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 116
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(12)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 84
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(13)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 100
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(14)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 68
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(15)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 108
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(18)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "ḷ" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(28)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 76
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(19)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "Ḷ" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(29)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 114
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(20)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "ṛ" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(24)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 82
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(21)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "Ṛ" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(25)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 115
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(22)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "`" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(26)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                        Case 83
                            If Mid(Me.Text, Me.SelectionStart, 1) = "." Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(23)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            ElseIf Mid(Me.Text, Me.SelectionStart, 1) = "`" Then
                                sText = Mid(Me.Text, 1, Me.SelectionStart - 1) & arrChr(27)
                                Me.Select(0, Me.SelectionStart)
                                Me.Paste(sText)
                                ProcessKeyMessage = True
                                Exit Function
                            End If
                    End Select
                End If
                ' The box applies the key first, so the filter below reads the text as typed.
                ' EscapeFlag sends the key straight to the base handling meanwhile.
                EscapeFlag = True
                MyBase.WndProc(m)
                ' True tells the caller the character was handled here, since the base window
                ' procedure has already inserted it.
                ProcessKeyMessage = True
                'Start filtering the list of words with the current text in the textbox
                Try
                    ' Any exception in this block, from the table lookup, the filter or the
                    ' search, lands in the Catch below.
                    dvAutoComplete.Table = frmMain.ds.Tables(frmMain.DictTable)
                    ' isWordSelect picks the column matched: Words when True, Transcription
                    ' otherwise; both filters are built the same way.
                    If frmMain.isWordSelect Then
                        ' Doubling single quotes keeps a typed apostrophe inside the filter's
                        ' string literal, so "don't" becomes "don''t", and brackets keep a typed
                        ' wildcard or bracket literal. The % wildcards match the text anywhere in
                        ' the column.
                        dvAutoComplete.RowFilter = "Words like '%" & Regex.Replace(Me.Text.Replace("'", "''"), "[\[\]*%]", "[$0]") & "%'"
                    Else
                        ' For the text "50%" this filter reads Transcription like '%50[%]%'.
                        dvAutoComplete.RowFilter = "Transcription like '%" & Regex.Replace(Me.Text.Replace("'", "''"), "[\[\]*%]", "[$0]") & "%'"
                    End If
                    ' Backspace also reaches this point while the box has text, so deleting
                    ' characters rebinds the list to a wider match.
                    frmMain.listWords.DataSource = dvAutoComplete

                    ' Enter (character 13) runs a full search on the current text in the same
                    ' column after the list is filtered; with an empty box Enter never reaches
                    ' here.
                    If nKeyCode = Keys.Enter Then
                        If frmMain.isWordSelect Then
                            frmMain.SearchWords(frmMain.DictTable, "Words", Me.Text)
                        Else
                            frmMain.SearchWords(frmMain.DictTable, "Transcription", Me.Text)
                        End If

                    End If
                Catch
                    ' Any failure in filtering or searching is swallowed; the list keeps whatever
                    ' source it had, and reassigning Text is the only step taken.
                    Me.Text = Me.Text
                Finally
                End Try

                ' Cleared after the Try so interception resumes for the next character even when
                ' the filter failed, because the Catch swallows every exception.
                EscapeFlag = False
            End If
        Else
            ' Everything not intercepted, including every message while EscapeFlag is set, gets
            ' the base key processing and its result.
            ProcessKeyMessage = MyBase.ProcessKeyMessage(m)
        End If
    End Function

End Class
