Imports System.Windows.Forms
Imports NetSpell.SpellChecker
Imports NetSpell.SpellChecker.Dictionary

Partial Public Class F1_Start
    Inherits System.Windows.Forms.Form

#Region "Titlebar Button"
    ''' <summary>
    ''' NB_OK has no checked state, so hovering swaps in image 2 and leaving restores image 1 with
    ''' no flag to consult; a press gives image 3 further down.
    ''' </summary>
    Private Sub NB_OK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB_OK.MouseEnter
        MesImages(NB_OK, "Valider2.gif")
    End Sub

    Private Sub NB_OK_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB_OK.MouseLeave
        MesImages(NB_OK, "Valider1.gif")
    End Sub

    Private Sub NB_Annuler_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB_Annuler.MouseEnter
        MesImages(NB_Annuler, "QuitterNb2.gif")
    End Sub

    Private Sub NB_Annuler_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB_Annuler.MouseLeave
        MesImages(NB_Annuler, "QuitterNb1.gif")
    End Sub

    Private Sub NB1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB1.MouseEnter
        ' Skipped while NB1 is the selected option, so the Coche3 image set by a caption click
        ' survives the hover; NB2 and NB3 use the same guard.
        If ACT_NB1 = False Then
            MesImages(NB1, "Coche2.gif")
        End If
    End Sub

    Private Sub NB1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB1.MouseLeave
        ' The same guard on leave keeps a selected box from dropping back to the rest image Coche1
        ' when the pointer moves off it.
        If ACT_NB1 = False Then
            MesImages(NB1, "Coche1.gif")
        End If
    End Sub

    Private Sub NB2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB2.MouseEnter
        If ACT_NB2 = False Then
            MesImages(NB2, "Coche2.gif")
        End If
    End Sub

    Private Sub NB2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB2.MouseLeave
        If ACT_NB2 = False Then
            MesImages(NB2, "Coche1.gif")
        End If
    End Sub

    Private Sub NB3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB3.MouseEnter
        If ACT_NB3 = False Then
            MesImages(NB3, "Coche2.gif")
        End If
    End Sub

    Private Sub NB3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NB3.MouseLeave
        If ACT_NB3 = False Then
            MesImages(NB3, "Coche1.gif")
        End If
    End Sub

#End Region

#Region "Toolbar Button"

    ''' <summary>
    ''' The toolbar buttons react here only to MouseDown and take their pressed image 3; PC_OPTIONS
    ''' and PLATINE_OPTIONS share the Preferences3 image.
    ''' </summary>
    Private Sub PC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PC.MouseDown
        MesImages(PC, "PC3.gif")
    End Sub

    Private Sub PC_OPTIONS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PC_OPTIONS.MouseDown
        MesImages(PC_OPTIONS, "Preferences3.gif")
    End Sub

    Private Sub PLATINE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PLATINE.MouseDown
        MesImages(PLATINE, "Platine3.gif")
    End Sub

    Private Sub PLATINE_OPTIONS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PLATINE_OPTIONS.MouseDown
        MesImages(PLATINE_OPTIONS, "Preferences3.gif")
    End Sub

    Private Sub SAUVER_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SAUVER.MouseDown
        MesImages(SAUVER, "Sauver3.gif")
    End Sub

    Private Sub Mail_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Mail.MouseDown
        MesImages(Mail, "Mail3.gif")
    End Sub

    Private Sub OPTIONS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTIONS.MouseDown
        MesImages(OPTIONS, "Options3.gif")
    End Sub

    Private Sub QUITTER_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles QUITTER.MouseDown
        MesImages(QUITTER, "Quitter3.gif")
    End Sub

    Private Sub RTBundo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RTBundo.MouseDown
        MesImages(RTBundo, "Annuler3.gif")
    End Sub

    Private Sub RTBredo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RTBredo.MouseDown
        MesImages(RTBredo, "Refaire3.gif")
    End Sub

    Private Sub RTBannuler_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RTBannuler.MouseDown
        MesImages(RTBannuler, "AnnulerTout3.gif")
    End Sub

    ''' <summary>
    ''' The pressed image Valider3 is the same one Timer1_Tick uses for the lit phase of its blink.
    ''' </summary>
    Private Sub NB_OK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NB_OK.MouseDown
        MesImages(NB_OK, "Valider3.gif")
    End Sub

    Private Sub NB_Annuler_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NB_Annuler.MouseDown
        MesImages(NB_Annuler, "QuitterNb3.gif")
    End Sub

    ''' <summary>
    ''' Handles Closed, which has no Cancel, so the close goes ahead whatever is answered; the user
    ''' can only choose whether to save first.
    ''' </summary>
    Private Sub F1_Start_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' The comparison is by value against the snapshot taken on open, so if edits bring
        ' RTB.Text back to exactly the opened text, no prompt is shown.
        If MaStringAnnulation <> RTB.Text Then
            Dim msg As String, style As MsgBoxStyle, recup As MsgBoxResult
            msg = "Voulez-vous enregistrez les modifications manuelles au fichier avant de quitter ?"
            style = MsgBoxStyle.YesNo

            recup = MsgBox(msg, style)

            '---  Actions à mener en fonction du choix
            If recup = MsgBoxResult.Yes Then
                ' The PlainText stream type writes only the characters, so any rich formatting in
                ' RTB is not stored; the target is PathS and NomFichier joined by a backslash.
                RTB.SaveFile(PathS & "\" & NomFichier, RichTextBoxStreamType.PlainText)
            End If
        End If
        ' Reached on every path, whether the answer was Yes or No or no prompt appeared, so
        ' closing this form ends the whole application rather than only this window.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Runs a two-phase blink. Allumer flips on every tick, so NB_OK alternates between Valider3
    ''' and Valider1 each tick, while Biper flips only on the ticks where Allumer was True.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If Allumer = True Then 'Si c'est vrai alors
            If Biper = True Then 'Si c'est vrai alors
                ' Both flags start True, so the beep falls on ticks 1, 5, 9 and so on, once every
                ' four ticks, and only while BipCB is unchecked.
                If BipCB.Checked = False Then
                    Beep()
                End If
                Biper = False 'j'attribue la valeur Faux
            Else
                Biper = True 'j'attribue la valeur Vrai
            End If
            ' The lit phase also moves the tab control off RechercherRemplacer onto CorrSA. While
            ' the timer runs, the user is sent back on ticks 1, 3, 5 and so on, even after
            ' switching tabs by hand.
            MesImages(NB_OK, "Valider3.gif")
            If Frm1.TabControl.SelectedTab Is Frm1.RechercherRemplacer Then
                Frm1.TabControl.SelectedTab = Frm1.CorrSA
            End If
            Allumer = False 'j'attribue la valeur Faux
        Else
            ' The dark phase only restores Valider1 and re-arms Allumer; neither the beep nor the
            ' tab check happens on these ticks.
            MesImages(NB_OK, "Valider1.gif")
            Allumer = True
        End If


    End Sub

#End Region

#Region "BoutonS Correction NetSpell"

    Private Sub NetSpell_Cancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NetSpell_Cancel.MouseDown
        ' The Enabled check leaves the cancel button's image untouched while it is disabled; the
        ' same check guards its move and leave handlers.
        If NetSpell_Cancel.Enabled = True Then
            MesImages(NetSpell_Cancel, "Annuler3.gif")
        End If
    End Sub

    Private Sub NetSpell_Cancel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NetSpell_Cancel.MouseMove
        ' MouseMove fires again on every pointer movement over the button, so image 2 is
        ' reassigned repeatedly. After a press, image 3 stays only until the mouse next moves,
        ' then image 2 returns; the other NetSpell buttons behave the same way.
        If NetSpell_Cancel.Enabled = True Then
            MesImages(NetSpell_Cancel, "Annuler2.gif")
        End If
    End Sub

    Private Sub NetSpell_Cancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NetSpell_Cancel.MouseLeave
        If NetSpell_Cancel.Enabled = True Then
            MesImages(NetSpell_Cancel, "Annuler1.gif")
        End If
    End Sub

    Private Sub Replace_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Replace.MouseDown
        ' Unlike NetSpell_Cancel, Replace and the buttons below have no Enabled check and take
        ' their images in any state.
        MesImages(Replace, "Accepter3.gif")
    End Sub

    Private Sub Replace_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Replace.MouseMove
        MesImages(Replace, "Accepter2.gif")
    End Sub

    Private Sub Replace_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Replace.MouseLeave
        MesImages(Replace, "Accepter1.gif")
    End Sub

    Private Sub Ignore_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ignore.MouseDown
        MesImages(Ignore, "Ignorer3.gif")
    End Sub

    Private Sub Ignore_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ignore.MouseMove
        MesImages(Ignore, "Ignorer2.gif")
    End Sub

    Private Sub Ignore_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ignore.MouseLeave
        MesImages(Ignore, "Ignorer1.gif")
    End Sub

    Private Sub IgnoreAll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles IgnoreAll.MouseDown
        MesImages(IgnoreAll, "IgnorerTout3.gif")
    End Sub

    Private Sub IgnoreAll_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles IgnoreAll.MouseMove
        MesImages(IgnoreAll, "IgnorerTout2.gif")
    End Sub

    Private Sub IgnoreAll_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IgnoreAll.MouseLeave
        MesImages(IgnoreAll, "IgnorerTout1.gif")
    End Sub

    Private Sub ReplaceAll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReplaceAll.MouseDown
        MesImages(ReplaceAll, "AccepterTout3.gif")
    End Sub

    Private Sub ReplaceAll_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReplaceAll.MouseMove
        MesImages(ReplaceAll, "AccepterTout2.gif")
    End Sub

    Private Sub ReplaceAll_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplaceAll.MouseLeave
        MesImages(ReplaceAll, "AccepterTout1.gif")
    End Sub

    Private Sub AddWord_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AddWord.MouseDown
        MesImages(AddWord, "Ajouter3.gif")
    End Sub

    Private Sub AddWord_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AddWord.MouseMove
        MesImages(AddWord, "Ajouter2.gif")
    End Sub

    Private Sub AddWord_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddWord.MouseLeave
        MesImages(AddWord, "Ajouter1.gif")
    End Sub

    Private Sub SauverNetSpell_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SauverNetSpell.MouseDown
        MesImages(SauverNetSpell, "ModifManuelle3.gif")
    End Sub

    Private Sub SauverNetSpell_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SauverNetSpell.MouseMove
        MesImages(SauverNetSpell, "ModifManuelle2.gif")
    End Sub

    Private Sub SauverNetSpell_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SauverNetSpell.MouseLeave
        MesImages(SauverNetSpell, "ModifManuelle1.gif")
    End Sub

#End Region

#Region "Recherche Remplacer"

    ''' <summary>
    ''' Starts the Windows character map as a separate process and returns at once. Nothing here
    ''' waits for it or reads anything back.
    ''' </summary>
    Private Sub TabCar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCar.Click
        Process.Start("charmap.exe")
    End Sub

    Private Sub TabCar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabCar.MouseDown
        MesImages(TabCar, "TableCaract3.gif")
    End Sub

    Private Sub TabCar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCar.MouseEnter
        ' TabCar uses MouseEnter rather than MouseMove, so after a press its image 3 stays until
        ' the pointer leaves.
        MesImages(TabCar, "TableCaract2.gif")
    End Sub

    Private Sub TabCar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCar.MouseLeave
        MesImages(TabCar, "TableCaract1.gif")
    End Sub

    Private Sub Casse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Casse.Click
        ' A click on the box itself flips ACT_Casse. Unchecking shows the hover image Coche2
        ' because the pointer is still over the box, and checking shows Coche3, which the hover
        ' handlers then leave alone.
        If ACT_Casse = True Then
            ACT_Casse = False
            MesImages(Casse, "Coche2.gif")
        Else
            ACT_Casse = True
            MesImages(Casse, "Coche3.gif")
        End If
    End Sub

    Private Sub Casse_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Casse.MouseEnter
        ' Hover changes the image only while unchecked; a checked box keeps Coche3.
        If ACT_Casse = False Then
            MesImages(Casse, "Coche2.gif")
        End If
    End Sub

    Private Sub Casse_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Casse.MouseLeave
        If ACT_Casse = False Then
            MesImages(Casse, "Coche1.gif")
        End If
    End Sub

    Private Sub Mot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mot.Click
        ' Same toggle as Casse_Click for ACT_Mot. While regex mode is on, Regexp_Click disables
        ' Mot, and a disabled WinForms control raises no Click, so whole-word cannot be switched
        ' on then.
        If ACT_Mot = True Then
            ACT_Mot = False
            MesImages(Mot, "Coche2.gif")
        Else
            ACT_Mot = True
            MesImages(Mot, "Coche3.gif")
        End If
    End Sub

    Private Sub Mot_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mot.MouseEnter
        If ACT_Mot = False Then
            MesImages(Mot, "Coche2.gif")
        End If
    End Sub

    Private Sub Mot_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mot.MouseLeave
        If ACT_Mot = False Then
            MesImages(Mot, "Coche1.gif")
        End If
    End Sub

    Private Sub Haut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Haut.Click
        ' Same toggle again, for ACT_Haut and the Haut image.
        If ACT_Haut = True Then
            ACT_Haut = False
            MesImages(Haut, "Coche2.gif")
        Else
            ACT_Haut = True
            MesImages(Haut, "Coche3.gif")
        End If
    End Sub

    Private Sub Haut_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Haut.MouseEnter
        If ACT_Haut = False Then
            MesImages(Haut, "Coche2.gif")
        End If
    End Sub

    Private Sub Haut_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Haut.MouseLeave
        If ACT_Haut = False Then
            MesImages(Haut, "Coche1.gif")
        End If
    End Sub

    Private Sub Rechercher_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Rechercher.MouseDown
        ' While boutons_find is True, the three search buttons ignore pointer events altogether,
        ' so whatever image they hold stays in place.
        If boutons_find = False Then
            MesImages(Rechercher, "Rechercher3.gif")
        End If
    End Sub

    Private Sub Rechercher_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rechercher.MouseEnter
        If boutons_find = False Then
            MesImages(Rechercher, "Rechercher2.gif")
        End If
    End Sub

    Private Sub Rechercher_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rechercher.MouseLeave
        If boutons_find = False Then
            MesImages(Rechercher, "Rechercher1.gif")
        End If
    End Sub

    Private Sub Remplacer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Remplacer.MouseDown
        If boutons_find = False Then
            MesImages(Remplacer, "Remplacer3.gif")
        End If
    End Sub

    Private Sub Remplacer_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Remplacer.MouseEnter
        If boutons_find = False Then
            MesImages(Remplacer, "Remplacer2.gif")
        End If
    End Sub

    Private Sub Remplacer_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Remplacer.MouseLeave
        If boutons_find = False Then
            MesImages(Remplacer, "Remplacer1.gif")
        End If
    End Sub

    Private Sub RemplacerTt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RemplacerTt.MouseDown
        If boutons_find = False Then
            MesImages(RemplacerTt, "RemplacerTout3.gif")
        End If
    End Sub

    Private Sub RemplacerTt_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemplacerTt.MouseEnter
        If boutons_find = False Then
            MesImages(RemplacerTt, "RemplacerTout2.gif")
        End If
    End Sub

    Private Sub RemplacerTt_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemplacerTt.MouseLeave
        If boutons_find = False Then
            MesImages(RemplacerTt, "RemplacerTout1.gif")
        End If
    End Sub
#End Region

#Region "Labels"

    Private Sub Lab_NB1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lab_NB1.Click
        ' A caption click makes NB1 the only selected option. NB1 takes Coche3 and its flag is
        ' set, while NB2 is cleared to Coche1.
        ACT_NB1 = True
        MesImages(NB1, "Coche3.gif")
        ACT_NB2 = False
        MesImages(NB2, "Coche1.gif")
        ' NB3 is cleared only when enabled, so a disabled NB3 keeps both its flag and its image.
        If NB3.Enabled = True Then
            ACT_NB3 = False
            MesImages(NB3, "Coche1.gif")
        End If
        ' Focus goes back to the text box so typing can continue after choosing an option.
        RTB.Focus()
    End Sub

    Private Sub Lab_NB2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lab_NB2.Click
        ' Mirror of Lab_NB1_Click with the roles of NB1 and NB2 swapped.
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

    Private Sub Label5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.Click
        ' The caption toggles the box's flag and image so the box and its label share one state.
        ' Unchecking from here shows Coche1, whereas a click on the box itself shows Coche2.
        If ACT_Casse = True Then
            ACT_Casse = False
            MesImages(Casse, "Coche1.gif")
        Else
            ACT_Casse = True
            MesImages(Casse, "Coche3.gif")
        End If
    End Sub

    Private Sub Label6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.Click
        If ACT_Mot = True Then
            ACT_Mot = False
            MesImages(Mot, "Coche1.gif")
        Else
            ACT_Mot = True
            MesImages(Mot, "Coche3.gif")
        End If
    End Sub

    Private Sub Label7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.Click
        If ACT_Haut = True Then
            ACT_Haut = False
            MesImages(Haut, "Coche1.gif")
        Else
            ACT_Haut = True
            MesImages(Haut, "Coche3.gif")
        End If
    End Sub

    ''' <summary>
    ''' Hovering a caption shows the hover image on its box, guarded by the same flag as the box's
    ''' own handlers.
    ''' </summary>
    Private Sub Lab_NB1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lab_NB1.MouseEnter
        If ACT_NB1 = False Then
            MesImages(NB1, "Coche2.gif")
        End If
    End Sub

    Private Sub Lab_NB1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lab_NB1.MouseLeave
        If ACT_NB1 = False Then
            MesImages(NB1, "Coche1.gif")
        End If
    End Sub

    Private Sub Lab_NB2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lab_NB2.MouseEnter
        If ACT_NB2 = False Then
            MesImages(NB2, "Coche2.gif")
        End If
    End Sub

    Private Sub Lab_NB2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lab_NB2.MouseLeave
        If ACT_NB2 = False Then
            MesImages(NB2, "Coche1.gif")
        End If
    End Sub

    Private Sub Lab_NB3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lab_NB3.MouseEnter
        If ACT_NB3 = False Then
            MesImages(NB3, "Coche2.gif")
        End If
    End Sub

    Private Sub Lab_NB3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lab_NB3.MouseLeave
        If ACT_NB3 = False Then
            MesImages(NB3, "Coche1.gif")
        End If
    End Sub

    Private Sub Label5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.MouseEnter
        If ACT_Casse = False Then
            MesImages(Casse, "Coche2.gif")
        End If
    End Sub

    Private Sub Label5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.MouseLeave
        If ACT_Casse = False Then
            MesImages(Casse, "Coche1.gif")
        End If
    End Sub

    Private Sub Label6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.MouseEnter
        If ACT_Mot = False Then
            MesImages(Mot, "Coche2.gif")
        End If
    End Sub

    Private Sub Label6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.MouseLeave
        If ACT_Mot = False Then
            MesImages(Mot, "Coche1.gif")
        End If
    End Sub

    Private Sub Label7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseEnter
        If ACT_Haut = False Then
            MesImages(Haut, "Coche2.gif")
        End If
    End Sub

    Private Sub Label7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseLeave
        If ACT_Haut = False Then
            MesImages(Haut, "Coche1.gif")
        End If
    End Sub

#End Region

#Region "RegExp"
    Private Sub Regexp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Regexp.Click
        ' Regex mode and whole-word exclude each other. Turning regex on disables Mot and its
        ' caption and shows Coche4, and turning it off enables them again with Coche1. ACT_Mot is
        ' cleared in both branches. For example, with Mot checked, switching regex on and then off
        ' leaves Mot enabled but unchecked.
        If ACT_Regexp = True Then
            ACT_Regexp = False
            MesImages(Regexp, "Coche2.gif")
            Mot.Enabled = True
            MesImages(Mot, "Coche1.gif")
            ACT_Mot = False
            Label6.Enabled = True
        Else
            ACT_Regexp = True
            MesImages(Regexp, "Coche3.gif")
            Mot.Enabled = False
            MesImages(Mot, "Coche4.gif")
            ACT_Mot = False
            Label6.Enabled = False
        End If
    End Sub

    Private Sub Regexp_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Regexp.MouseEnter
        If ACT_Regexp = False Then
            MesImages(Regexp, "Coche2.gif")
        End If
    End Sub

    Private Sub Regexp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Regexp.MouseLeave
        If ACT_Regexp = False Then
            MesImages(Regexp, "Coche1.gif")
        End If
    End Sub
    Private Sub Label8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.Click
        ' Same body as Regexp_Click, so the caption and the box give the same result; a change to
        ' one has to be made in both.
        If ACT_Regexp = True Then
            ACT_Regexp = False
            MesImages(Regexp, "Coche2.gif")
            Mot.Enabled = True
            MesImages(Mot, "Coche1.gif")
            ACT_Mot = False
            Label6.Enabled = True
        Else
            ACT_Regexp = True
            MesImages(Regexp, "Coche3.gif")
            Mot.Enabled = False
            MesImages(Mot, "Coche4.gif")
            ACT_Mot = False
            Label6.Enabled = False
        End If
    End Sub

    Private Sub Label8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.MouseEnter
        If ACT_Regexp = False Then
            MesImages(Regexp, "Coche2.gif")
        End If
    End Sub

    Private Sub Label8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.MouseLeave
        If ACT_Regexp = False Then
            MesImages(Regexp, "Coche1.gif")
        End If
    End Sub

    ''' <summary>
    ''' Unchecks the search options, flags included; Mot and its caption are enabled again, as
    ''' when regex mode is turned off. The caller sets the images.
    ''' </summary>
    Private Sub DecocherOptionsRecherche()
        ACT_Casse = False
        ACT_Mot = False
        ACT_Haut = False
        ACT_Regexp = False
        ' Re-enabling matters when regex mode was on, because Regexp_Click had disabled Mot and
        ' its caption.
        Mot.Enabled = True
        Label6.Enabled = True
    End Sub

#End Region

#Region "Routine Ouvrir et Sauver"

    Private Sub Ouvrir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ouvrir.Click
        ' OuvrirSauver runs first, so the save prompt compares and saves the text still in RTB
        ' against the old snapshot before OuvrirFichierSansTraitement is called.
        OuvrirSauver()
        OuvrirFichierSansTraitement()
        ' Everything below runs only when OuvertureCancel is False; otherwise the editor keeps its
        ' previous state, flags and images.
        If OuvertureCancel = False Then
            OuvrirSansTrait = False
            ' Editing and the search tab are unlocked for the newly opened text.
            RTB.ReadOnly = False
            RechercherRemplacer.Enabled = True
            ' The search options start unchecked, their flags with their images.
            DecocherOptionsRecherche()
            MesImages(Casse, "Coche1.gif")
            MesImages(Mot, "Coche1.gif")
            MesImages(Haut, "Coche1.gif")
            MesImages(Regexp, "Coche1.gif")
            MesImages(Rechercher, "Rechercher1.gif")
            MesImages(Remplacer, "Remplacer1.gif")
            MesImages(RemplacerTt, "RemplacerTout1.gif")
            ' The reverse of Timer1_Tick's move: when CorrSA is showing, the opened file lands on
            ' the search tab instead.
            If Frm1.TabControl.SelectedTab Is Frm1.CorrSA Then
                Frm1.TabControl.SelectedTab = Frm1.RechercherRemplacer
            End If
            ' The undo, redo, undo-all and character-map buttons are enabled with their rest
            ' images so they start in a consistent state.
            RTBannuler.Enabled = True
            MesImages(RTBannuler, "AnnulerTout1.gif")
            RTBundo.Enabled = True
            MesImages(RTBundo, "Annuler1.gif")
            RTBredo.Enabled = True
            MesImages(RTBredo, "Refaire1.gif")
            TabCar.Enabled = True
            MesImages(TabCar, "TableCaract1.gif")
            ' The snapshot is the text just opened, whatever the last prompt's answer was.
            MaStringAnnulation = RTB.Text
            ' Both correction flags go back to False for the new text.
            Corr = False
            AnnulerCorr = False
        End If
    End Sub

    Private Sub OuvrirSauver()
        ' The prompt appears only when the text differs from the snapshot; with unchanged text
        ' nothing is asked and TxtNonSauve keeps its previous value.
        If MaStringAnnulation <> RTB.Text Then
            Dim msg As String, style As MsgBoxStyle, recup As MsgBoxResult
            msg = "Voulez-vous enregistrez les modifications au fichier avant de le fermer ?"
            style = MsgBoxStyle.YesNo

            recup = MsgBox(msg, style)

            '---  Actions à mener en fonction du choix
            If recup = MsgBoxResult.Yes Then
                ' Saved as plain text to the same joined path that the close handler uses.
                RTB.SaveFile(PathS & "\" & NomFichier, RichTextBoxStreamType.PlainText)
                Infos.Text = PathS & "\" & NomFichier
                ' VB strings have no escapes, so "\\" here is two backslash characters. If PathS
                ' already ends in a backslash, for example "C:\" with NomFichier "a.txt", the
                ' joined "C:\\a.txt" is displayed as "C:\a.txt". Only the displayed text changes;
                ' the save above used the joined path as it was.
                Infos.Text = Infos.Text.Replace("\\", "\")
                ' InfosInit keeps the displayed path exactly as it reads after saving.
                InfosInit = Infos.Text
                TxtNonSauve = False
            Else
                ' Answering No leaves the edits unsaved and records that in TxtNonSauve; neither
                ' branch updates MaStringAnnulation, which Ouvrir_Click resets after a successful
                ' open.
                TxtNonSauve = True
            End If
        End If
    End Sub
#End Region

End Class
