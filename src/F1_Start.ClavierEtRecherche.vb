' Handles the editor form's keyboard shortcuts and its find, replace and replace-all buttons over
' the rich text box RTB. KeyDown covers Ctrl+M capitalisation, Ctrl+S saving and Ctrl+Z/Y/V, and
' keeps MaStringAnnulation as the saved text so undo and redo can tell whether the document is
' back to that state. The three search handlers share one pattern: set boutons_find, disable and
' re-skin all three buttons, then search with RichTextBox.Find or with a Regex depending on
' ACT_Regexp, honouring ACT_Casse, ACT_Mot and ACT_Haut. Before each Exit Sub and at the end they
' re-enable the buttons and clear boutons_find. The last handlers open the options dialog or start
' a correction with the PC or PLATINE flag raised only for the duration of the call.
Imports NetSpell.SpellChecker, NetSpell.SpellChecker.Dictionary
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop

Partial Public Class F1_Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While a correction is running (Corr), pressing Escape (character 27) raises AnnulerCorr;
    ''' nothing here clears either flag.
    ''' </summary>
    Private Sub F1_Start_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Corr Then
            If e.KeyChar = Chr(27) Then
                AnnulerCorr = True
            End If
        End If
    End Sub
    Private Sub F1_Start_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+M capitalises the lowercase letter that starts a sentence or a line in the whole
        ' text, trying each letter of the list in turn with a case-sensitive Regex.Replace.
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.M Then
            Dim texte As String = Frm1.RTB.Text
            Dim lettres As String = "abcdefghijklmnopqrstuvwxyzüéâäàåçêëèïîìæôöòûùÿáíóúñœ"
            For i As Integer = 0 To lettres.Length - 1
                ' Punctuation plus one whitespace character before a lowercase letter, e.g. "fin.
                ' début" becomes "fin. Début"; the captured punctuation and space are kept through
                ' $1$2.
                texte = Regex.Replace(texte, "([\.!?])(\s)" & lettres.Substring(i, 1), "$1$2" & StrConv(lettres.Substring(i, 1), VbStrConv.Uppercase))
                ' A dialogue line starting with "- " after a line feed, e.g. "\n- oui" becomes
                ' "\n- Oui".
                texte = Regex.Replace(texte, vbLf & "- " & lettres.Substring(i, 1), vbLf & "- " & StrConv(lettres.Substring(i, 1), VbStrConv.Uppercase))
                ' Subtitle layout: a sentence end, a blank line, a counter of 1 to 4 digits, a
                ' timecode line such as "00:01:02,500 --> 00:01:04,000", then the first letter of
                ' the text, which is uppercased; the three captures rebuild everything before that
                ' letter.
                texte = Regex.Replace(texte, "([\.!?])" & vbLf & vbLf & "(\d|\d\d|\d\d\d|\d\d\d\d)" & vbLf & "(\d\d:\d\d:\d\d,\d\d\d --> \d\d:\d\d:\d\d,\d\d\d)" & vbLf & lettres.Substring(i, 1), "$1" & vbLf & vbLf & "$2" & vbLf & "$3" & vbLf & StrConv(lettres.Substring(i, 1), VbStrConv.Uppercase))
            Next
            ' The text is written back once after all letters are processed.
            Frm1.RTB.Text = texte
            ' Stops the Ctrl+M keystroke from also reaching the text box as a character.
            e.SuppressKeyPress = True
        End If
        ' Ctrl+S only acts while SAUVER is enabled, i.e. while there are unsaved changes.
        If Me.SAUVER.Enabled = True AndAlso e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.S Then
            ' Saves as plain text, so any rich formatting is dropped from the file.
            Me.RTB.SaveFile(PathS & "\" & NomFichier, RichTextBoxStreamType.PlainText)
            Me.Infos.Text = InfosInit
            ' The saved text becomes the baseline that Ctrl+Z and Ctrl+Y compare against, and
            ' clearing the undo buffer stops undo from going back past the save point.
            MaStringAnnulation = Me.RTB.Text
            Me.RTB.ClearUndo()
            Me.SAUVER.Enabled = False
            MesImages(Me.SAUVER, "Sauver4.gif")
        End If
        ' Ctrl+Z, Ctrl+Y and Ctrl+V are only handled while RTBundo is enabled.
        If Me.RTBundo.Enabled = True AndAlso e.Modifiers = Keys.Control Then
            If e.KeyCode = Keys.Z Then
                Me.RTB.Undo()
                ' If undo brings the text back to exactly what was saved, the document is marked
                ' clean again: plain status label, save button disabled.
                If Me.RTB.Text = MaStringAnnulation Then
                    Me.Infos.Text = InfosInit
                    Me.SAUVER.Enabled = False
                    MesImages(Me.SAUVER, "Sauver4.gif")
                End If
            End If
            If e.KeyCode = Keys.Y Then
                Me.RTB.Redo()
                ' After a redo that leaves the text different from the saved one, the status label
                ' gets the "** " prefix that marks unsaved changes.
                If Me.RTB.Text <> MaStringAnnulation Then
                    Me.Infos.Text = "** " & InfosInit
                End If
            End If
            If e.KeyCode = Keys.V Then
                Dim iData As IDataObject
                iData = Clipboard.GetDataObject()
                ' Only a warning is shown; the key is not suppressed, so the text box still
                ' handles the paste as usual.
                If iData.GetDataPresent(DataFormats.Text) = False Then
                    MsgBox("Vous essayez de coller autre chose que du texte !")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Finds the next (or, with ACT_Haut, previous) occurrence of the search text and selects it,
    ''' or reports that nothing was found.
    ''' </summary>
    Private Sub Rechercher_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rechercher.Click
        Me.boutons_find = True

        Me.Rechercher.Enabled = False
        Me.Remplacer.Enabled = False
        Me.RemplacerTt.Enabled = False
        MesImages(Me.Rechercher, "Rechercher3.gif")
        MesImages(Me.Remplacer, "Remplacer4.gif")
        MesImages(Me.RemplacerTt, "RemplacerTout4.gif")

        Dim position As Integer
        Dim longueur As Integer
        If ACT_Regexp = False Then
            position = Me.RTB.SelectionStart
            longueur = Me.RTB.SelectionLength
            Dim TrouverOptions As RichTextBoxFinds = RichTextBoxFinds.None
            Dim i1 As Integer
            Dim i2 As Integer

            ' RichTextBoxFinds values are distinct bits and each is added at most once, so +=
            ' gives the same result as Or.
            If ACT_Casse Then TrouverOptions += RichTextBoxFinds.MatchCase
            If ACT_Mot Then TrouverOptions += RichTextBoxFinds.WholeWord

            If Me.Find.Text = "" Then
                MsgBox("Le champ " & Chr(171) & " Rechercher " & Chr(187) & " est vide.")
            Else
                If ACT_Haut = False Then
                    ' Searching from the end of the current selection skips the match already
                    ' selected: with a selection at 10 of length 4 the search starts at 14, so
                    ' repeated clicks walk forward; Find selects the hit itself and returns -1
                    ' when there is none.
                    i1 = Me.RTB.Find(Me.Find.Text, position + longueur, TrouverOptions)
                    Me.RTB.Focus()
                    If i1 = -1 Then MsgBox("L'objet de la recherche n'a pu être trouvé.")
                Else
                    TrouverOptions += RichTextBoxFinds.Reverse
                    ' The reverse range runs from the start of the text to the start of the
                    ' selection, so the match already selected is skipped. A caret at 0 is raised
                    ' to 1.
                    If position = 0 Then
                        position = 1
                    End If
                    i2 = Me.RTB.Find(Me.Find.Text, 0, position, TrouverOptions)
                    If i2 = -1 Then MsgBox("L'objet de la recherche n'a pu être trouvé.")
                    Me.RTB.Focus()
                End If
            End If
        Else
            ' Regex mode reads the text of Frm1.RTB while comparing positions with Me.RTB's
            ' selection.
            Dim sourceStr As String = Frm1.RTB.Text
            Dim RegexStr As String = Me.Find.Text
            If Me.Find.Text = "" Then
                MsgBox("Le champ " & Chr(171) & " Rechercher " & Chr(187) & " est vide.")
            Else
                ' Matching ignores case unless ACT_Casse is set; IgnoreCase is always present
                ' before the subtraction, so -= removes exactly that flag.
                Dim Opt As RegexOptions = RegexOptions.IgnoreCase
                If ACT_Casse Then Opt -= RegexOptions.IgnoreCase
                ' With RightToLeft, NextMatch yields matches from the end of the text backwards,
                ' so the first one accepted below is the nearest before the caret.
                If ACT_Haut Then Opt += RegexOptions.RightToLeft

                Dim RegexRecherche As Regex
                Try
                    ' An invalid pattern throws here; the handler then restores the buttons and
                    ' leaves.
                    RegexRecherche = New Regex(RegexStr, Opt)
                Catch ex As Exception
                    MsgBox("La Regex n'est pas valide.")
                    Me.Rechercher.Enabled = True
                    Me.Remplacer.Enabled = True
                    Me.RemplacerTt.Enabled = True
                    MesImages(Me.Rechercher, "Rechercher1.gif")
                    MesImages(Me.Remplacer, "Remplacer1.gif")
                    MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
                    Me.boutons_find = False
                    Exit Sub
                End Try
                Dim TrouverRegex As Match = RegexRecherche.Match(sourceStr)
                If ACT_Haut = False Then
                    While TrouverRegex.Success
                        ' Strictly after the selection start, so a match already selected at the
                        ' caret is skipped and the next one is chosen.
                        If TrouverRegex.Index > Me.RTB.SelectionStart Then
                            Frm1.RTB.Select(TrouverRegex.Index, TrouverRegex.ToString.Length)
                            Me.RTB.Focus()
                            Me.Rechercher.Enabled = True
                            Me.Remplacer.Enabled = True
                            Me.RemplacerTt.Enabled = True
                            MesImages(Me.Rechercher, "Rechercher1.gif")
                            MesImages(Me.Remplacer, "Remplacer1.gif")
                            MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
                            Me.boutons_find = False
                            Exit Sub
                        End If
                        TrouverRegex = TrouverRegex.NextMatch
                    End While
                Else
                    ' A caret at 0 or 1 is moved to the end of the text, so a backward search from
                    ' the start wraps around: with 100 characters the caret goes to 99 and the
                    ' last match before it is selected.
                    If Me.RTB.SelectionStart <= 1 Then
                        Me.RTB.Select(Me.RTB.TextLength - 1, 0)
                    End If
                    While TrouverRegex.Success
                        If TrouverRegex.Index < Me.RTB.SelectionStart Then
                            Frm1.RTB.Select(TrouverRegex.Index, TrouverRegex.ToString.Length)
                            Me.RTB.Focus()
                            Me.Rechercher.Enabled = True
                            Me.Remplacer.Enabled = True
                            Me.RemplacerTt.Enabled = True
                            MesImages(Me.Rechercher, "Rechercher1.gif")
                            MesImages(Me.Remplacer, "Remplacer1.gif")
                            MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
                            Me.boutons_find = False
                            Exit Sub
                        End If
                        TrouverRegex = TrouverRegex.NextMatch
                    End While
                End If
                ' Reached only when no match passed the position test in either direction.
                MsgBox("L'objet de la recherche n'a pu être trouvé.")
            End If

        End If
        Me.Rechercher.Enabled = True
        Me.Remplacer.Enabled = True
        Me.RemplacerTt.Enabled = True
        MesImages(Me.Rechercher, "Rechercher1.gif")
        MesImages(Me.Remplacer, "Remplacer1.gif")
        MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
        Me.boutons_find = False
    End Sub
    ''' <summary>
    ''' Replaces the selected occurrence, if it is one, and moves on to the next occurrence; a first
    ''' click only selects, a second one replaces.
    ''' </summary>
    Private Sub Remplacer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Remplacer.Click
        Me.boutons_find = True

        Me.Rechercher.Enabled = False
        Me.Remplacer.Enabled = False
        Me.RemplacerTt.Enabled = False
        MesImages(Me.Rechercher, "Rechercher4.gif")
        MesImages(Me.Remplacer, "Remplacer3.gif")
        MesImages(Me.RemplacerTt, "RemplacerTout4.gif")

        Dim TrouverOptions As RichTextBoxFinds
        Dim i1 As Integer
        Dim position As Integer
        If ACT_Regexp = False Then
            position = Me.RTB.SelectionStart
            TrouverOptions = RichTextBoxFinds.None
            If ACT_Casse Then TrouverOptions += RichTextBoxFinds.MatchCase
            If ACT_Mot Then TrouverOptions += RichTextBoxFinds.WholeWord
            If Me.Find.Text = "" Then
                MsgBox("Le champ " & Chr(171) & " Rechercher " & Chr(187) & " est vide.")
            Else
                ' The comparison lowercases both sides whatever ACT_Casse says, so "Chat" selected
                ' is replaced when searching for "chat".
                If Me.RTB.SelectedText.ToLower = Me.Find.Text.ToLower Then
                    Me.RTB.SelectedText = Me.ReplaceTxt.Text
                End If
                Try
                    ' The search resumes just after the inserted text: replacing "chat" at 5 with
                    ' "chien" searches from 10. Any exception from Find is discarded, so no
                    ' message appears in that case.
                    i1 = Me.RTB.Find(Me.Find.Text, position + Me.ReplaceTxt.TextLength, TrouverOptions)
                    If i1 = -1 Then
                        MsgBox("L'objet de la recherche n'a pu être trouvé.")
                    End If
                    Me.RTB.Focus()
                Catch ex As Exception
                End Try
            End If
        Else
            Dim sourceStr As String = Frm1.RTB.Text
            If Me.Find.Text = "" Then
                MsgBox("Le champ " & Chr(171) & " Rechercher " & Chr(187) & " est vide.")
            Else
                Dim RegexReplace As String = Me.ReplaceTxt.Text
                Dim Opt As RegexOptions = RegexOptions.IgnoreCase
                If ACT_Casse Then Opt -= RegexOptions.IgnoreCase
                If ACT_Haut Then Opt += RegexOptions.RightToLeft

                Dim TailleAvantModif As Long = Me.RTB.TextLength
                Dim RegexRecherche As Regex
                ' An invalid pattern is reported and leaves the buttons as Rechercher does.
                Try
                    RegexRecherche = New Regex(Me.Find.Text, Opt)
                Catch ex As Exception
                    MsgBox("La Regex n'est pas valide.")
                    Me.Rechercher.Enabled = True
                    Me.Remplacer.Enabled = True
                    Me.RemplacerTt.Enabled = True
                    MesImages(Me.Rechercher, "Rechercher1.gif")
                    MesImages(Me.Remplacer, "Remplacer1.gif")
                    MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
                    Me.boutons_find = False
                    Exit Sub
                End Try
                Dim TrouverRegex As Match = RegexRecherche.Match(sourceStr)

                If ACT_Haut = False Then
                    While TrouverRegex.Success
                        ' Unlike Rechercher, >= keeps a match that starts exactly at the caret, so
                        ' the match already selected is the one handled.
                        If TrouverRegex.Index >= Me.RTB.SelectionStart Then
                            ' The selected text must equal the match before anything is replaced;
                            ' otherwise the match is only selected (below).
                            If Me.RTB.SelectedText = TrouverRegex.ToString Then
                                ' The two characters backslash and n in the replacement text are
                                ' turned into a real line feed.
                                RegexReplace = RegexReplace.Replace("\n", Chr(10))
                                ' Replaces a single match, scanning from the selection start, so
                                ' only the selected occurrence changes; $ substitutions in the
                                ' replacement still apply.
                                Frm1.RTB.Text = RegexRecherche.Replace(Frm1.RTB.Text, RegexReplace, 1, Me.RTB.SelectionStart)
                                Dim TailleApresModif As Long = Me.RTB.TextLength
                                ' The new selection covers the replacement: a 3-character match
                                ' replaced by 4 characters grows the text from 100 to 101, giving
                                ' a length of 3 - (100 - 101) = 4.
                                Frm1.RTB.Select(TrouverRegex.Index, CInt(TrouverRegex.ToString.Length - (TailleAvantModif - TailleApresModif)))
                                ' The text changed, so matches are computed again and the first
                                ' one starting after the replaced text's start is selected.
                                Dim TrouverRegex2 As Match = RegexRecherche.Match(Frm1.RTB.Text)

                                While TrouverRegex2.Success
                                    If TrouverRegex2.Index > Me.RTB.SelectionStart Then
                                        Frm1.RTB.Select(TrouverRegex2.Index, TrouverRegex2.ToString.Length)
                                        Me.RTB.Focus()
                                        Me.Rechercher.Enabled = True
                                        Me.Remplacer.Enabled = True
                                        Me.RemplacerTt.Enabled = True
                                        MesImages(Me.Rechercher, "Rechercher1.gif")
                                        MesImages(Me.Remplacer, "Remplacer1.gif")
                                        MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
                                        Me.boutons_find = False
                                        Exit Sub
                                    End If
                                    TrouverRegex2 = TrouverRegex2.NextMatch
                                End While
                            Else
                                ' First click on a match that is not yet selected: select it so
                                ' the next click replaces it.
                                Frm1.RTB.Select(TrouverRegex.Index, TrouverRegex.ToString.Length)
                                Me.RTB.Focus()
                                Me.Rechercher.Enabled = True
                                Me.Remplacer.Enabled = True
                                Me.RemplacerTt.Enabled = True
                                MesImages(Me.Rechercher, "Rechercher1.gif")
                                MesImages(Me.Remplacer, "Remplacer1.gif")
                                MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
                                Me.boutons_find = False
                                Exit Sub
                            End If
                        End If
                        TrouverRegex = TrouverRegex.NextMatch
                    End While
                Else
                    ' Same wrap-around as in Rechercher when the caret sits at 0 or 1.
                    If Me.RTB.SelectionStart <= 1 Then
                        Me.RTB.Select(Me.RTB.TextLength - 1, 0)
                    End If
                    While TrouverRegex.Success
                        If TrouverRegex.Index <= Me.RTB.SelectionStart Then
                            If Me.RTB.SelectedText = TrouverRegex.ToString Then
                                RegexReplace = RegexReplace.Replace("\n", Chr(10))
                                ' With RightToLeft the scan starts at the given position and moves
                                ' left, so starting at the end of the selected match makes it the
                                ' one replaced.
                                Frm1.RTB.Text = RegexRecherche.Replace(Frm1.RTB.Text, RegexReplace, 1, Me.RTB.SelectionStart + TrouverRegex.Length)
                                Dim TailleApresModif As Long = Me.RTB.TextLength
                                Frm1.RTB.Select(TrouverRegex.Index, CInt(TrouverRegex.ToString.Length - (TailleAvantModif - TailleApresModif)))
                                Dim TrouverRegex2 As Match = RegexRecherche.Match(Frm1.RTB.Text)

                                While TrouverRegex2.Success
                                    ' Next match strictly before the replaced text, continuing
                                    ' backwards.
                                    If TrouverRegex2.Index < Me.RTB.SelectionStart Then
                                        Frm1.RTB.Select(TrouverRegex2.Index, TrouverRegex2.ToString.Length)
                                        Me.RTB.Focus()
                                        Me.Rechercher.Enabled = True
                                        Me.Remplacer.Enabled = True
                                        Me.RemplacerTt.Enabled = True
                                        MesImages(Me.Rechercher, "Rechercher1.gif")
                                        MesImages(Me.Remplacer, "Remplacer1.gif")
                                        MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
                                        Me.boutons_find = False
                                        Exit Sub
                                    End If
                                    TrouverRegex2 = TrouverRegex2.NextMatch
                                End While
                            Else
                                Frm1.RTB.Select(TrouverRegex.Index, TrouverRegex.ToString.Length)
                                Me.RTB.Focus()
                                Me.Rechercher.Enabled = True
                                Me.Remplacer.Enabled = True
                                Me.RemplacerTt.Enabled = True
                                MesImages(Me.Rechercher, "Rechercher1.gif")
                                MesImages(Me.Remplacer, "Remplacer1.gif")
                                MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
                                Me.boutons_find = False
                                Exit Sub
                            End If

                        End If
                        TrouverRegex = TrouverRegex.NextMatch
                    End While
                End If
                MsgBox("L'objet de la recherche n'a pu être trouvé.")
            End If

        End If
        Me.Rechercher.Enabled = True
        Me.Remplacer.Enabled = True
        Me.RemplacerTt.Enabled = True
        MesImages(Me.Rechercher, "Rechercher1.gif")
        MesImages(Me.Remplacer, "Remplacer1.gif")
        MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
        Me.boutons_find = False
    End Sub
    ''' <summary>
    ''' Replaces every occurrence in the text and reports how many were replaced; ACT_Haut plays no
    ''' part here.
    ''' </summary>
    Private Sub RemplacerTt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemplacerTt.Click
        Me.boutons_find = True

        Me.Rechercher.Enabled = False
        Me.Remplacer.Enabled = False
        Me.RemplacerTt.Enabled = False
        MesImages(Me.Rechercher, "Rechercher4.gif")
        MesImages(Me.Remplacer, "Remplacer4.gif")
        MesImages(Me.RemplacerTt, "RemplacerTout3.gif")
        Dim nbRemplacements As Integer
        If ACT_Regexp = False Then
            Dim TrouverOptions As RichTextBoxFinds = RichTextBoxFinds.None
            nbRemplacements = 0
            Dim i1 As Integer
            If ACT_Casse Then TrouverOptions += RichTextBoxFinds.MatchCase
            If ACT_Mot Then TrouverOptions += RichTextBoxFinds.WholeWord
            If Me.Find.Text = "" Then
                MsgBox("Le champ " & Chr(171) & " Rechercher " & Chr(187) & " est vide.")
            Else
                Me.RTB.Select(1, 1)
                ' Find with only options searches the whole text, so the first hit is the earliest
                ' occurrence.
                i1 = Me.RTB.Find(Me.Find.Text, TrouverOptions)
                If i1 >= 0 Then
                    While i1 >= 0
                        Me.RTB.Select(i1, Me.Find.TextLength)
                        Me.RTB.SelectedText = Me.ReplaceTxt.Text
                        nbRemplacements = nbRemplacements + 1
                        ' Resuming after the inserted text keeps the replacement from being
                        ' matched again: replacing "a" with "aa" would otherwise never end.
                        i1 = Me.RTB.Find(Me.Find.Text, i1 + (Me.ReplaceTxt.TextLength), TrouverOptions)
                    End While
                End If
                ' The count is shown even when it is 0.
                MsgBox("Nombre de remplacements effectués : " & nbRemplacements)
            End If
        Else
            Dim sourceStr As String = Frm1.RTB.Text
            If Me.Find.Text = "" Then
                MsgBox("Le champ " & Chr(171) & " Rechercher " & Chr(187) & " est vide.")
            Else
                Dim RegexReplace As String = Me.ReplaceTxt.Text
                Dim Opt As RegexOptions = RegexOptions.IgnoreCase
                If ACT_Casse Then Opt -= RegexOptions.IgnoreCase

                Dim RegexRecherche As Regex
                Try
                    RegexRecherche = New Regex(Me.Find.Text, Opt)
                Catch ex As Exception
                    MsgBox("La Regex n'est pas valide.")
                    Me.Rechercher.Enabled = True
                    Me.Remplacer.Enabled = True
                    Me.RemplacerTt.Enabled = True
                    MesImages(Me.Rechercher, "Rechercher1.gif")
                    MesImages(Me.Remplacer, "Remplacer1.gif")
                    MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
                    Me.boutons_find = False
                    Exit Sub
                End Try
                ' Matches are counted on the unchanged text first, because Regex.Replace does not
                ' return a count.
                Dim TrouverRegex As Match = RegexRecherche.Match(sourceStr)
                nbRemplacements = 0
                While TrouverRegex.Success
                    nbRemplacements = nbRemplacements + 1
                    TrouverRegex = TrouverRegex.NextMatch
                End While
                RegexReplace = RegexReplace.Replace("\n", Chr(10))
                ' Replaces all matches at once with the same pattern and options used for
                ' counting, so the shown count matches the replacements made.
                Frm1.RTB.Text = Regex.Replace(sourceStr, Me.Find.Text, RegexReplace, Opt)
                MsgBox("Nombre de remplacements effectués : " & nbRemplacements)
            End If
        End If
        Me.Rechercher.Enabled = True
        Me.Remplacer.Enabled = True
        Me.RemplacerTt.Enabled = True
        MesImages(Me.Rechercher, "Rechercher1.gif")
        MesImages(Me.Remplacer, "Remplacer1.gif")
        MesImages(Me.RemplacerTt, "RemplacerTout1.gif")
        Me.boutons_find = False
    End Sub
    Private Sub QUITTER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QUITTER.Click
        Me.Close()
    End Sub
    Private Sub OPTIONS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTIONS.Click
        ACT_OPTIONS = True
        MesImages(Me.OPTIONS, "Options3.gif")
        ' The options form is created once and reused; a form closed after ShowDialog is hidden
        ' rather than disposed, so it can be shown again. ShowDialog blocks until the user closes
        ' it.
        If Frm2 Is Nothing Then Frm2 = New F2_Options
        Frm2.ShowDialog()

    End Sub
    Private Sub PC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PC.Click
        ' The two flags are set mutually exclusive before LancerLaCorrection and PC is cleared
        ' afterwards, so it is true only during the call.
        ACT_PC = True
        ACT_PLATINE = False
        LancerLaCorrection()
        ACT_PC = False
    End Sub
    Private Sub PLATINE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PLATINE.Click
        ' Same as PC_Click with the PLATINE flag: raised only while LancerLaCorrection runs.
        ACT_PLATINE = True
        ACT_PC = False
        LancerLaCorrection()
        ACT_PLATINE = False
    End Sub


End Class
