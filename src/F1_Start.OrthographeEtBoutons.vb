' Runs an interactive NetSpell spell-check over the RTB text box and also handles the form's other
' icon buttons. When the checker raises MisspelledWord, the word is selected in RTB, its
' suggestions fill the list and the action buttons are enabled. Each action button disables that
' set, makes its NetSpell call and restarts SpellCheck, which leads either to the next
' MisspelledWord or to EndOfText. ReplacedWord and DeletedWord copy the checker's edits into
' Frm1.RTB while keeping the user's selection. The rest covers the NB choice buttons,
' undo/redo/save against the MaStringAnnulation snapshot, and image swaps through MesImages, where
' suffix 1 is idle, 2 hover, 3 active and 4 disabled.
Imports Microsoft.VisualBasic
Imports System
Imports System.Security.AccessControl
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Environment

Imports Microsoft.Office.Interop
Imports NetSpell.SpellChecker

Partial Public Class F1_Start
    Inherits System.Windows.Forms.Form

    ' Correction de l'orthographe
    Private Sub SpellChecker_MispelledWord(ByVal sender As Object, ByVal e As NetSpell.SpellChecker.SpellingEventArgs) Handles SpellChecker.MisspelledWord
        ' Entry point of each pause in the check: the checker stops on an unknown word and the UI
        ' waits here until one of the action buttons below resumes it.
        Timer2.Start()
        Word.Text = e.Word
        RTB.Focus()
        ' The checker's TextIndex is a character offset into its own Text, so this selection is
        ' only correct while RTB.Text matches SpellChecker.Text; Replace and ReplaceAll copy the
        ' text back for that reason.
        RTB.Select(e.TextIndex, e.Word.Length)
        ' Suggestions is only filled once Suggest has run. AddRange appends, so the list relies on
        ' every action handler clearing Items before the next word arrives.
        SpellChecker.Suggest()
        NetSpell_Corrections.Items.AddRange(SpellChecker.Suggestions.ToArray())
        MesImages(NetSpell_Cancel, "Annuler1.gif")
        MesImages(Replace, "Accepter1.gif")
        MesImages(Ignore, "Ignorer1.gif")
        MesImages(IgnoreAll, "IgnorerTout1.gif")
        MesImages(ReplaceAll, "AccepterTout1.gif")
        MesImages(AddWord, "Ajouter1.gif")
        MesImages(SauverNetSpell, "ModifManuelle1.gif")
        TabCar.Enabled = True
        MesImages(TabCar, "TableCaract1.gif")
        ' Forces the new button images to paint now instead of waiting for the message loop.
        Frm1.Update()
        Ignore.Enabled = True
        IgnoreAll.Enabled = True
        Replace.Enabled = True
        ReplaceAll.Enabled = True
        AddWord.Enabled = True
        NetSpell_Cancel.Enabled = True
        SauverNetSpell.Enabled = True
        ' RTB is writable only while a word is pending, so the user can edit it by hand and push
        ' the edit back with SauverNetSpell.
        RTB.ReadOnly = False
        ' Restores the default cursor after the wait cursor that the action handlers set before
        ' resuming the check.
        Frm1.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Ends the session without calling SpellCheck again, so the checker raises no further events;
    ''' the UI goes back to the same disabled state that EndOfText produces.
    ''' </summary>
    Private Sub NetSpell_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetSpell_Cancel.Click
        NetSpell_Cancel.Enabled = False
        RTB.ReadOnly = True
        Frm1.Cursor = Cursors.Default
        NetSpell_Corrections.Items.Clear()
        Word.Text = ""
        Ignore.Enabled = False
        IgnoreAll.Enabled = False
        Replace.Enabled = False
        ReplaceAll.Enabled = False
        AddWord.Enabled = False
        SauverNetSpell.Enabled = False
        MesImages(NetSpell_Cancel, "Annuler4.gif")
        MesImages(Replace, "Accepter4.gif")
        MesImages(Ignore, "Ignorer4.gif")
        MesImages(IgnoreAll, "IgnorerTout4.gif")
        MesImages(ReplaceAll, "AccepterTout4.gif")
        MesImages(AddWord, "Ajouter4.gif")
        MesImages(SauverNetSpell, "ModifManuelle4.gif")
        TabCar.Enabled = False
        MesImages(TabCar, "TableCaract4.gif")
        Frm1.Update()
        MonDrapeau = False
        ' The same flag that SpellChecker_OnEndOfText sets, so cancelling and reaching the end of
        ' the text look the same through EndSpellChecker.
        EndSpellChecker = True
    End Sub

    ''' <summary>
    ''' Replaces the current word with whatever is in Word.Text, which is either a clicked
    ''' suggestion or text the user typed.
    ''' </summary>
    Private Sub Replace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Replace.Click
        ' The clicked button is disabled first, so a second click cannot start another replace
        ' while this one is still running.
        Replace.Enabled = False
        RTB.ReadOnly = True
        Frm1.Cursor = Cursors.WaitCursor
        SpellChecker.ReplaceWord(Word.Text)
        ' After the replace, the checker's text is copied back into RTB so that the offsets in the
        ' next MisspelledWord event match the box.
        RTB.Text = SpellChecker.Text
        NetSpell_Corrections.Items.Clear()
        Word.Text = ""
        Ignore.Enabled = False
        IgnoreAll.Enabled = False
        ReplaceAll.Enabled = False
        AddWord.Enabled = False
        NetSpell_Cancel.Enabled = False
        SauverNetSpell.Enabled = False
        MesImages(NetSpell_Cancel, "Annuler4.gif")
        MesImages(Replace, "Accepter4.gif")
        MesImages(Ignore, "Ignorer4.gif")
        MesImages(IgnoreAll, "IgnorerTout4.gif")
        MesImages(ReplaceAll, "AccepterTout4.gif")
        MesImages(AddWord, "Ajouter4.gif")
        MesImages(SauverNetSpell, "ModifManuelle4.gif")
        TabCar.Enabled = False
        MesImages(TabCar, "TableCaract4.gif")
        Frm1.Update()
        ' Resumes checking from the checker's current position; the result is either another
        ' MisspelledWord, which enables the buttons again, or EndOfText.
        SpellChecker.SpellCheck()
    End Sub

    ''' <summary>
    ''' By this point, SelectedIndexChanged has already put the clicked suggestion into Word.Text,
    ''' so a double-click means "replace with this one".
    ''' </summary>
    Private Sub NetSpell_Corrections_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetSpell_Corrections.DoubleClick
        Replace_Click(sender, e)
    End Sub

    Private Sub NetSpell_Corrections_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetSpell_Corrections.SelectedIndexChanged
        ' Items.Clear sets SelectedIndex to -1 and SelectedItem to Nothing; this guard skips that
        ' case.
        If NetSpell_Corrections.SelectedIndex >= 0 Then
            Word.Text = NetSpell_Corrections.SelectedItem.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Skips only this occurrence. The text is unchanged, so unlike Replace it is not copied back
    ''' into RTB.
    ''' </summary>
    Private Sub Ignore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ignore.Click
        Ignore.Enabled = False
        RTB.ReadOnly = True
        Frm1.Cursor = Cursors.WaitCursor
        NetSpell_Corrections.Items.Clear()
        Word.Text = ""
        SpellChecker.IgnoreWord()
        IgnoreAll.Enabled = False
        Replace.Enabled = False
        ReplaceAll.Enabled = False
        AddWord.Enabled = False
        NetSpell_Cancel.Enabled = False
        SauverNetSpell.Enabled = False
        MesImages(NetSpell_Cancel, "Annuler4.gif")
        MesImages(Replace, "Accepter4.gif")
        MesImages(Ignore, "Ignorer4.gif")
        MesImages(IgnoreAll, "IgnorerTout4.gif")
        MesImages(ReplaceAll, "AccepterTout4.gif")
        MesImages(AddWord, "Ajouter4.gif")
        MesImages(SauverNetSpell, "ModifManuelle4.gif")
        TabCar.Enabled = False
        MesImages(TabCar, "TableCaract4.gif")
        Frm1.Update()
        SpellChecker.SpellCheck()
    End Sub

    ''' <summary>
    ''' IgnoreAllWord makes the checker skip every later occurrence of this word for the rest of the
    ''' run, not just this one.
    ''' </summary>
    Private Sub IgnoreAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IgnoreAll.Click
        IgnoreAll.Enabled = False
        RTB.ReadOnly = True
        Frm1.Cursor = Cursors.WaitCursor
        NetSpell_Corrections.Items.Clear()
        Word.Text = ""
        SpellChecker.IgnoreAllWord()
        Ignore.Enabled = False
        Replace.Enabled = False
        ReplaceAll.Enabled = False
        AddWord.Enabled = False
        NetSpell_Cancel.Enabled = False
        SauverNetSpell.Enabled = False
        MesImages(NetSpell_Cancel, "Annuler4.gif")
        MesImages(Replace, "Accepter4.gif")
        MesImages(Ignore, "Ignorer4.gif")
        MesImages(IgnoreAll, "IgnorerTout4.gif")
        MesImages(ReplaceAll, "AccepterTout4.gif")
        MesImages(AddWord, "Ajouter4.gif")
        MesImages(SauverNetSpell, "ModifManuelle4.gif")
        TabCar.Enabled = False
        MesImages(TabCar, "TableCaract4.gif")
        Frm1.Update()
        SpellChecker.SpellCheck()
    End Sub

    ''' <summary>
    ''' Same sequence as Replace_Click, but ReplaceAllWord also changes later occurrences, so
    ''' copying the text back into RTB matters even more here.
    ''' </summary>
    Private Sub ReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceAll.Click
        ReplaceAll.Enabled = False
        RTB.ReadOnly = True
        Frm1.Cursor = Cursors.WaitCursor
        SpellChecker.ReplaceAllWord(Word.Text)
        RTB.Text = SpellChecker.Text
        NetSpell_Corrections.Items.Clear()
        Word.Text = ""
        Ignore.Enabled = False
        IgnoreAll.Enabled = False
        Replace.Enabled = False
        AddWord.Enabled = False
        NetSpell_Cancel.Enabled = False
        SauverNetSpell.Enabled = False
        MesImages(NetSpell_Cancel, "Annuler4.gif")
        MesImages(Replace, "Accepter4.gif")
        MesImages(Ignore, "Ignorer4.gif")
        MesImages(IgnoreAll, "IgnorerTout4.gif")
        MesImages(ReplaceAll, "AccepterTout4.gif")
        MesImages(AddWord, "Ajouter4.gif")
        MesImages(SauverNetSpell, "ModifManuelle4.gif")
        TabCar.Enabled = False
        MesImages(TabCar, "TableCaract4.gif")
        Frm1.Update()
        SpellChecker.SpellCheck()
    End Sub

    ''' <summary>
    ''' Adds CurrentWord, the word as it appears in the text, to the loaded dictionary. Word.Text is
    ''' ignored, and it has already been cleared on the line above.
    ''' </summary>
    Private Sub AddWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddWord.Click
        AddWord.Enabled = False
        RTB.ReadOnly = True
        Frm1.Cursor = Cursors.WaitCursor
        NetSpell_Corrections.Items.Clear()
        Word.Text = ""
        SpellChecker.Dictionary.Add(SpellChecker.CurrentWord)
        Ignore.Enabled = False
        IgnoreAll.Enabled = False
        Replace.Enabled = False
        ReplaceAll.Enabled = False
        NetSpell_Cancel.Enabled = False
        SauverNetSpell.Enabled = False
        MesImages(NetSpell_Cancel, "Annuler4.gif")
        MesImages(Replace, "Accepter4.gif")
        MesImages(Ignore, "Ignorer4.gif")
        MesImages(IgnoreAll, "IgnorerTout4.gif")
        MesImages(ReplaceAll, "AccepterTout4.gif")
        MesImages(AddWord, "Ajouter4.gif")
        MesImages(SauverNetSpell, "ModifManuelle4.gif")
        TabCar.Enabled = False
        MesImages(TabCar, "TableCaract4.gif")
        Frm1.Update()
        SpellChecker.SpellCheck()
    End Sub

    ''' <summary>
    ''' Unlike Replace, the text flows the other way here: the user's manual edits in RTB become the
    ''' checker's text before checking resumes.
    ''' </summary>
    Private Sub SauverNetSpell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SauverNetSpell.Click
        SauverNetSpell.Enabled = False
        RTB.ReadOnly = True
        Frm1.Cursor = Cursors.WaitCursor
        NetSpell_Corrections.Items.Clear()
        Word.Text = ""
        SpellChecker.Text = RTB.Text
        Ignore.Enabled = False
        IgnoreAll.Enabled = False
        Replace.Enabled = False
        ReplaceAll.Enabled = False
        AddWord.Enabled = False
        NetSpell_Cancel.Enabled = False
        MesImages(NetSpell_Cancel, "Annuler4.gif")
        MesImages(Replace, "Accepter4.gif")
        MesImages(Ignore, "Ignorer4.gif")
        MesImages(IgnoreAll, "IgnorerTout4.gif")
        MesImages(ReplaceAll, "AccepterTout4.gif")
        MesImages(AddWord, "Ajouter4.gif")
        MesImages(SauverNetSpell, "ModifManuelle4.gif")
        TabCar.Enabled = False
        MesImages(TabCar, "TableCaract4.gif")
        Frm1.Update()
        SpellChecker.SpellCheck()
    End Sub

    ''' <summary>
    ''' Deletes the flagged word in the box and then puts the user's selection back where it was.
    ''' </summary>
    Private Sub SpellChecker_DeletedWord(ByVal sender As Object, ByVal e As NetSpell.SpellChecker.SpellingEventArgs) Handles SpellChecker.DeletedWord
        ' On mémorise
        Dim Maposition As Integer = Frm1.RTB.SelectionStart
        Dim Maselect As Integer = Frm1.RTB.SelectionLength
        ' On supprime le mot
        Frm1.RTB.Select(e.TextIndex, e.Word.Length)
        Frm1.RTB.SelectedText = ""
        ' Example: text of 20 characters with selection start 15 and length 5; deleting a
        ' 3-character word leaves 17, and 15+5 > 17, so the length drops to 0 and only the caret
        ' at 15 is restored.
        If Maposition + Maselect > Frm1.RTB.Text.Length Then
            Maselect = 0
        End If
        Frm1.RTB.Select(Maposition, Maselect)
    End Sub

    ''' <summary>
    ''' Same save-edit-restore pattern as DeletedWord, but here the word is swapped for
    ''' e.ReplacementWord, which can be shorter or longer than the original.
    ''' </summary>
    Private Sub SpellChecker_ReplacedWord(ByVal sender As Object, ByVal e As NetSpell.SpellChecker.ReplaceWordEventArgs) Handles SpellChecker.ReplacedWord
        ' On mémorise
        Dim Maposition As Integer = Frm1.RTB.SelectionStart
        Dim Maselect As Integer = Frm1.RTB.SelectionLength
        ' On Remplace
        Frm1.RTB.Select(e.TextIndex, e.Word.Length)
        Frm1.RTB.SelectedText = e.ReplacementWord
        ' Example: text of 18 characters with selection start 10 and length 8; a 5-letter word
        ' replaced by 2 letters leaves 15, and 18 > 15, so the length becomes 0.
        If Maposition + Maselect > Frm1.RTB.Text.Length Then
            Maselect = 0
        End If
        Frm1.RTB.Select(Maposition, Maselect)
    End Sub

    ''' <summary>
    ''' Raised when SpellCheck finds no more unknown words. It leaves the UI disabled like a cancel,
    ''' but does not touch MonDrapeau.
    ''' </summary>
    Private Sub SpellChecker_OnEndOfText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpellChecker.EndOfText
        RTB.ReadOnly = True
        Frm1.Cursor = Cursors.Default
        Ignore.Enabled = False
        IgnoreAll.Enabled = False
        Replace.Enabled = False
        ReplaceAll.Enabled = False
        AddWord.Enabled = False
        NetSpell_Cancel.Enabled = False
        SauverNetSpell.Enabled = False
        MesImages(NetSpell_Cancel, "Annuler4.gif")
        MesImages(Replace, "Accepter4.gif")
        MesImages(Ignore, "Ignorer4.gif")
        MesImages(IgnoreAll, "IgnorerTout4.gif")
        MesImages(ReplaceAll, "AccepterTout4.gif")
        MesImages(AddWord, "Ajouter4.gif")
        MesImages(SauverNetSpell, "ModifManuelle4.gif")
        TabCar.Enabled = False
        MesImages(TabCar, "TableCaract4.gif")
        Frm1.Update()
        EndSpellChecker = True
    End Sub

    ''' <summary>
    ''' Repeated words are never shown to the user; the checker skips them automatically and carries
    ''' on.
    ''' </summary>
    Private Sub SpellChecker_DoubledWord(ByVal sender As Object, ByVal e As NetSpell.SpellChecker.SpellingEventArgs) Handles SpellChecker.DoubledWord
        SpellChecker.IgnoreWord()
        SpellChecker.SpellCheck()
    End Sub

    ''' <summary>
    ''' NB1, NB2 and NB3 act as a radio group through the ACT_NB flags: Coche3 marks the chosen one
    ''' and Coche1 the others.
    ''' </summary>
    Private Sub NB1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB1.Click
        ACT_NB1 = True
        MesImages(NB1, "Coche3.gif")
        ACT_NB2 = False
        MesImages(NB2, "Coche1.gif")
        ' NB3 is only reset when it is enabled, so a disabled NB3 keeps its image and flag.
        If NB3.Enabled = True Then
            ACT_NB3 = False
            MesImages(NB3, "Coche1.gif")
        End If
        ' Gives focus back to the text box, so keyboard input goes to RTB after the choice.
        RTB.Focus()
    End Sub

    Private Sub NB2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB2.Click
        ACT_NB2 = True
        MesImages(NB2, "Coche3.gif")
        ACT_NB1 = False
        MesImages(NB1, "Coche1.gif")
        If NB3.Enabled = True Then
            ACT_NB3 = False
            MesImages(NB3, "Coche1.gif")
        End If
        RTB.Focus()
    End Sub

    ''' <summary>
    ''' NB1 and NB2 are cleared only when NB1 is enabled; their enabled state is used as the test
    ''' for both.
    ''' </summary>
    Private Sub NB3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB3.Click
        ACT_NB3 = True
        MesImages(NB3, "Coche3.gif")
        If NB1.Enabled = True Then
            ACT_NB1 = False
            ACT_NB2 = False
            MesImages(NB1, "Coche1.gif")
            MesImages(NB2, "Coche1.gif")
        End If
        RTB.Focus()
    End Sub

    ''' <summary>
    ''' OK and Annuler both clear PAUSE; only Annuler sets NbCancel, so that flag alone tells the
    ''' two exits apart.
    ''' </summary>
    Private Sub NB_OK_Click(ByVal pSender As System.Object, ByVal pEventArgs As System.EventArgs) Handles NB_OK.Click
        NB_OK.Enabled = False
        PAUSE = False
    End Sub

    Private Sub NB_Annuler_Click(ByVal pSender As System.Object, ByVal pEventArgs As System.EventArgs) Handles NB_Annuler.Click
        NB_Annuler.Enabled = False
        NbCancel = True
        PAUSE = False
    End Sub

    ''' <summary>
    ''' Sets the startup state: every ACT flag is false, and every spell and search button shows its
    ''' disabled image.
    ''' </summary>
    Private Sub F1_Start_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ACT_PC = False
        MesImages(PC, "PC1.gif")
        ACT_PC_OPTIONS = False
        MesImages(PC_OPTIONS, "Preferences1.gif")
        ACT_PLATINE = False
        MesImages(PLATINE, "Platine1.gif")
        ACT_PLATINE_OPTIONS = False
        MesImages(PLATINE_OPTIONS, "Preferences1.gif")
        ACT_OPTIONS = False
        MesImages(OPTIONS, "Options1.gif")
        MesImages(QUITTER, "Quitter1.gif")
        SAUVER.Enabled = False
        MesImages(SAUVER, "Sauver4.gif")
        MesImages(NB_Annuler, "QuitterNb4.gif")
        MesImages(NB_OK, "Valider4.gif")
        MesImages(NB1, "Coche4.gif")
        MesImages(NB2, "Coche4.gif")
        MesImages(NB3, "Coche4.gif")
        MesImages(Ignore, "Ignorer4.gif")
        MesImages(IgnoreAll, "IgnorerTout4.gif")
        MesImages(Replace, "Accepter4.gif")
        MesImages(ReplaceAll, "AccepterTout4.gif")
        MesImages(AddWord, "Ajouter4.gif")
        MesImages(NetSpell_Cancel, "Annuler4.gif")
        MesImages(SauverNetSpell, "ModifManuelle4.gif")
        MesImages(TabCar, "TableCaract4.gif")
        RechercherRemplacer.Enabled = False
        MesImages(Rechercher, "Rechercher4.gif")
        MesImages(Remplacer, "Remplacer4.gif")
        MesImages(RemplacerTt, "RemplacerTout4.gif")
        ' For each option, the registry value "OUI" adds "(ACTIF)" to its tooltip line; any other
        ' value, including an empty one, shows the plain line.
        Dim spectxt, majustxt, orthgtxt, guillmtstxt, nbtxt, balisetxt As String
        If LireParametreDansRegistre("PC.OPTION.MAJUSC") = "OUI" Then
            majustxt = "     - Accentuation des majuscules (ACTIF)" + vbCrLf
        Else
            majustxt = "     - Accentuation des majuscules" + vbCrLf
        End If
        If LireParametreDansRegistre("PC.OPTION.SPEC") = "OUI" Then
            spectxt = "     - Création des caractères spéciaux (ACTIF)" + vbCrLf
        Else
            spectxt = "     - Création des caractères spéciaux" + vbCrLf
        End If
        If LireParametreDansRegistre("PC.OPTION.GUILL.FR") = "OUI" Then
            guillmtstxt = "     - Guillemets français, en chevron (ACTIF)" + vbCrLf
        Else
            guillmtstxt = "     - Guillemets français, en chevron" + vbCrLf
        End If
        If LireParametreDansRegistre("PC.OPTION.NB") = "OUI" Then
            nbtxt = "     - Espaces dans les nombres (ACTIF)" + vbCrLf
        Else
            nbtxt = "     - Espaces dans les nombres" + vbCrLf
        End If
        If LireParametreDansRegistre("PC.OPTION.ORTHOG") = "OUI" Then
            ' The orthography line ends without vbCrLf because it is always the last line of the
            ' tooltip; when active, it shows the value of PC.ORTHOG.CB.
            orthgtxt = "     - Correction de l'orthographe (ACTIF : " & LireParametreDansRegistre("PC.ORTHOG.CB") & ")"
        Else
            orthgtxt = "     - Correction de l'orthographe"
        End If
        ' The fixed corrections come first, then the OPTIONS block built from the five strings
        ' above.
        ToolTip1.SetToolTip(PC, "Corrections pour PC :" + vbCrLf + " - Espaces dans le texte" + vbCrLf + " - Correction des balises" + vbCrLf + " - Fautes diverses..." + vbCrLf + " - Correction I vs L (automatique)" + vbCrLf + " - Guillemets droits" + vbCrLf + vbCrLf + "OPTIONS :" + vbCrLf + guillmtstxt + majustxt + spectxt + nbtxt + orthgtxt)
        ' The same variables are reused for the deck-player tooltip, now read from the PLAT.*
        ' keys, which add the tag-removal option.
        If LireParametreDansRegistre("PLAT.OPTION.MAJUSC") = "OUI" Then
            majustxt = "     - Accentuation des majuscules (ACTIF)" + vbCrLf
        Else
            majustxt = "     - Accentuation des majuscules" + vbCrLf
        End If
        If LireParametreDansRegistre("PLAT.OPTION.SPEC") = "OUI" Then
            spectxt = "     - Création des caractères spéciaux (ACTIF)" + vbCrLf
        Else
            spectxt = "     - Création des caractères spéciaux" + vbCrLf
        End If
        If LireParametreDansRegistre("PLAT.OPTION.GUILL.FR") = "OUI" Then
            guillmtstxt = "     - Guillemets français, en chevron (ACTIF)" + vbCrLf
        Else
            guillmtstxt = "     - Guillemets français, en chevron" + vbCrLf
        End If
        If LireParametreDansRegistre("PLAT.OPTION.NB") = "OUI" Then
            nbtxt = "     - Espaces dans les nombres (ACTIF)" + vbCrLf
        Else
            nbtxt = "     - Espaces dans les nombres" + vbCrLf
        End If
        If LireParametreDansRegistre("PLAT.OPTION.ORTHOG") = "OUI" Then
            orthgtxt = "     - Correction de l'orthographe (ACTIF : " & LireParametreDansRegistre("PLAT.ORTHOG.CB") & ")"
        Else
            orthgtxt = "     - Correction de l'orthographe"
        End If
        If LireParametreDansRegistre("PLAT.OPTION.BALISE") = "OUI" Then
            balisetxt = "     - Suppression des balises (ACTIF)" + vbCrLf
        Else
            balisetxt = "     - Suppression des balises" + vbCrLf
        End If
        ' The PLAT.MODELE value is placed between French chevron quote characters, and balisetxt
        ' leads the options list.
        ToolTip1.SetToolTip(PLATINE, "Corrections pour PLATINES DE SALON :" & vbCrLf & " - Espaces dans le texte" & vbCrLf & " - Correction des balises" & vbCrLf & " - Fautes diverses..." & vbCrLf & " - Correction I vs L (automatique)" & vbCrLf & " - Guillemets droits" & vbCrLf & " - Suppression des caractères non pris en charge " & vbCrLf & "         par la platine " & Chr(171) & " " & LireParametreDansRegistre("PLAT.MODELE") & " " & Chr(187) & vbCrLf & vbCrLf & "OPTIONS :" & vbCrLf & balisetxt & guillmtstxt & majustxt & spectxt & nbtxt & orthgtxt)
        Me.Text = "SubRip after him " + NumVersion + " - Equipe Exemple"
        ' The four search flags start false each time the form loads.
        ACT_Casse = False
        ACT_Mot = False
        ACT_Haut = False
        ACT_Regexp = False
    End Sub

    ''' <summary>
    ''' F3_OptionsPC is created on first use and reused after that; ShowDialog blocks until it
    ''' closes.
    ''' </summary>
    Private Sub PC_OPTIONS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PC_OPTIONS.Click
        ' With ACT_PC_OPTIONS set, PC_OPTIONS_MouseLeave no longer restores the idle image.
        ACT_PC_OPTIONS = True
        MesImages(PC_OPTIONS, "Preferences3.gif")
        If Frm3 Is Nothing Then Frm3 = New F3_OptionsPC
        Frm3.ShowDialog()
    End Sub

    ''' <summary>
    ''' Giving focus to the NB3 label selects NB3 the same way NB3_Click does, but without moving
    ''' focus to RTB.
    ''' </summary>
    Private Sub Lab_NB3_GotFocus(ByVal pSender As System.Object, ByVal pEventArgs As System.EventArgs) Handles Lab_NB3.GotFocus
        ACT_NB3 = True
        MesImages(NB3, "Coche3.gif")
        If NB1.Enabled = True Then
            ACT_NB1 = False
            ACT_NB2 = False
            MesImages(NB1, "Coche1.gif")
            MesImages(NB2, "Coche1.gif")
        End If
    End Sub

    ''' <summary>
    ''' After an undo step, if the text is back to the snapshot taken when the file was opened or
    ''' last saved, the "** " marker is removed and Save is disabled.
    ''' </summary>
    Private Sub RTBundo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTBundo.Click
        RTB.Undo()
        ' On ne peut que annuler jusqu'à l'ouverture 
        If RTB.Text = MaStringAnnulation Then
            Infos.Text = InfosInit
            SAUVER.Enabled = False
            MesImages(SAUVER, "Sauver4.gif")
        End If
    End Sub

    ''' <summary>
    ''' The "** " prefix on Infos is the unsaved-changes marker, the same one RTB_TextChanged sets.
    ''' </summary>
    Private Sub RTBredo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTBredo.Click
        RTB.Redo()
        If RTB.Text <> MaStringAnnulation Then
            Infos.Text = "** " + InfosInit
        End If
    End Sub

    ''' <summary>
    ''' Assigning Text raises RTB_TextChanged, which can mark the text as changed and enable Save;
    ''' the lines after the assignment undo that, so their order matters.
    ''' </summary>
    Private Sub RTBannuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTBannuler.Click
        RTB.Text = MaStringAnnulation
        Infos.Text = InfosInit
        SAUVER.Enabled = False
        MesImages(SAUVER, "Sauver4.gif")
    End Sub

    Private Sub PLATINE_OPTIONS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PLATINE_OPTIONS.Click
        ACT_PLATINE_OPTIONS = True
        MesImages(PLATINE_OPTIONS, "Preferences3.gif")
        ' F4_OptionsPLATINE is created lazily like Frm3; ACT_PLATINE_DEBUG is reset on every
        ' opening, before the dialog is shown.
        If Frm4 Is Nothing Then Frm4 = New F4_OptionsPLATINE
        ACT_PLATINE_DEBUG = False
        Frm4.ShowDialog()
    End Sub

    ''' <summary>
    ''' Hover always shows the "2" image.
    ''' </summary>
    Private Sub PC_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PC.MouseEnter
        MesImages(PC, "PC2.gif")
    End Sub

    Private Sub PC_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PC.MouseLeave
        ' Leaving restores the idle image only while ACT_PC is false; otherwise the last image
        ' shown stays.
        If ACT_PC = False Then
            MesImages(PC, "PC1.gif")
        End If
    End Sub

    Private Sub PLATINE_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PLATINE.MouseEnter
        MesImages(PLATINE, "Platine2.gif")
    End Sub

    Private Sub PLATINE_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PLATINE.MouseLeave
        If ACT_PLATINE = False Then
            MesImages(PLATINE, "Platine1.gif")
        End If
    End Sub

    Private Sub PC_OPTIONS_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PC_OPTIONS.MouseEnter
        MesImages(PC_OPTIONS, "Preferences2.gif")
    End Sub

    Private Sub PC_OPTIONS_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PC_OPTIONS.MouseLeave
        If ACT_PC_OPTIONS = False Then
            MesImages(PC_OPTIONS, "Preferences1.gif")
        End If
    End Sub

    Private Sub PLATINE_OPTIONS_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PLATINE_OPTIONS.MouseEnter
        MesImages(PLATINE_OPTIONS, "Preferences2.gif")
    End Sub

    Private Sub PLATINE_OPTIONS_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PLATINE_OPTIONS.MouseLeave
        If ACT_PLATINE_OPTIONS = False Then
            MesImages(PLATINE_OPTIONS, "Preferences1.gif")
        End If
    End Sub

    Private Sub OPTIONS_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTIONS.MouseEnter
        MesImages(OPTIONS, "Options2.gif")
    End Sub

    Private Sub OPTIONS_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTIONS.MouseLeave
        If ACT_OPTIONS = False Then
            MesImages(OPTIONS, "Options1.gif")
        End If
    End Sub

    ''' <summary>
    ''' QUITTER has no ACT flag, so its idle image always comes back on leave.
    ''' </summary>
    Private Sub QUITTER_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QUITTER.MouseEnter
        MesImages(QUITTER, "Quitter2.gif")
    End Sub

    Private Sub QUITTER_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QUITTER.MouseLeave
        MesImages(QUITTER, "Quitter1.gif")
    End Sub

    Private Sub Mail_Click(ByVal pSender As System.Object, ByVal pEventArgs As System.EventArgs) Handles Mail.Click
        ' Opens the mailto link with the system's mail handler.
        Dim Mailto As String = ("mailto:contact@mail.example" + "?subject=" + "[DALRIRA " + NumVersion + "]")
        ' Any exception from Process.Start, such as no handler registered for the mailto scheme,
        ' ends in a message box instead of propagating.
        Try
            Process.Start(Mailto)
        Catch ex As Exception
            MsgBox("Une erreur est survenue au moment de l'envoie du mail")
        End Try
    End Sub

    Private Sub Mail_MouseEnter(ByVal pSender As System.Object, ByVal pEventArgs As System.EventArgs) Handles Mail.MouseEnter
        MesImages(Mail, "Mail2.gif")
    End Sub

    Private Sub Mail_MouseLeave(ByVal pSender As System.Object, ByVal pEventArgs As System.EventArgs) Handles Mail.MouseLeave
        MesImages(Mail, "Mail1.gif")
    End Sub

    Private Sub RTBannuler_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTBannuler.MouseEnter
        MesImages(RTBannuler, "AnnulerTout2.gif")
    End Sub

    Private Sub RTBannuler_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTBannuler.MouseLeave
        MesImages(RTBannuler, "AnnulerTout1.gif")
    End Sub

    Private Sub RTBundo_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTBundo.MouseEnter
        MesImages(RTBundo, "Annuler2.gif")
    End Sub

    Private Sub RTBundo_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTBundo.MouseLeave
        MesImages(RTBundo, "Annuler1.gif")
    End Sub

    Private Sub RTBredo_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTBredo.MouseEnter
        MesImages(RTBredo, "Refaire2.gif")
    End Sub

    Private Sub RTBredo_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTBredo.MouseLeave
        MesImages(RTBredo, "Refaire1.gif")
    End Sub

    ''' <summary>
    ''' Writes plain text, which drops any formatting, to PathS\NomFichier, then makes the saved
    ''' text the new undo baseline.
    ''' </summary>
    Private Sub SAUVER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SAUVER.Click
        RTB.SaveFile(PathS + "\" + NomFichier, RichTextBoxStreamType.PlainText)
        Infos.Text = InfosInit
        MaStringAnnulation = RTB.Text
        ' Clearing the undo history stops undo from going back past the saved state, which now
        ' matches MaStringAnnulation.
        RTB.ClearUndo()
        SAUVER.Enabled = False
        MesImages(SAUVER, "Sauver4.gif")
    End Sub

    Private Sub SAUVER_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SAUVER.MouseEnter
        MesImages(SAUVER, "Sauver2.gif")
    End Sub

    ''' <summary>
    ''' Save can be disabled, so leaving it picks the enabled or disabled image instead of always
    ''' showing the idle one.
    ''' </summary>
    Private Sub SAUVER_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SAUVER.MouseLeave
        If SAUVER.Enabled = True Then
            MesImages(SAUVER, "Sauver1.gif")
        Else
            MesImages(SAUVER, "Sauver4.gif")
        End If
    End Sub

    ''' <summary>
    ''' OuvrirSansTrait suppresses all change marking, for example while text is loaded; Corr still
    ''' marks the text as changed but leaves Save disabled.
    ''' </summary>
    Private Sub RTB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTB.TextChanged
        If OuvrirSansTrait = False Then
            Infos.Text = "** " + InfosInit
            If Corr = False Then
                SAUVER.Enabled = True
                MesImages(SAUVER, "Sauver1.gif")
            End If
        End If
    End Sub

End Class
