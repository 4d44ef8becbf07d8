' Runs the automatic clean-up of a text file held in the RichTextBox RTB. It locks the form's
' commands and asks for a file. If a file is opened, it applies a fixed series of corrections,
' then steps chosen by registry settings for the PC target (ACT_PC) or the player target
' (ACT_PLATINE). Each step is reported on a progress pane and judged by the shared flags
' AnnulerCorr and MonDrapeau. The text is saved to PathS\NomFichier before spell checking, after
' each NetSpell check and once more at the end. The controls are then unlocked and the final text
' becomes the undo baseline MaStringAnnulation.
Imports NetSpell.SpellChecker
Imports NetSpell.SpellChecker.Dictionary

Partial Public Class F1_Start
    Inherits System.Windows.Forms.Form

#Region "Auto-Correction"

    ''' <summary>
    ''' Everything runs on the UI thread. Progress appears only because Application.DoEvents is
    ''' called between steps, and those calls also let queued input be handled while the run goes
    ''' on.
    ''' </summary>
    Private Sub LancerLaCorrection()

        ' Called before Corr is set, so it still sees the form as it was before this run.
        OuvrirSauver()

        ' Corr stays True for the whole run; it is cleared at its end, or when the open is cancelled.
        Corr = True

        ' These eight commands stay disabled for the whole run so that no other action can start
        ' while the form is busy. The same eight are re-enabled on the cancelled-open path and
        ' again at the end.
        OPTIONS.Enabled = False
        QUITTER.Enabled = False
        PC.Enabled = False
        PC_OPTIONS.Enabled = False
        PLATINE.Enabled = False
        PLATINE_OPTIONS.Enabled = False
        Ouvrir.Enabled = False
        Mail.Enabled = False

        ' The text stays read-only for the run. In this method it becomes writable only during a
        ' NetSpell check and after the last step.
        RTB.ReadOnly = True
        RechercherRemplacer.Enabled = False
        ' In this method the images ending in 4 go with locked controls, 1 with unlocked ones and
        ' 3 with the selected target. The search options come back unchecked, flags included.
        DecocherOptionsRecherche()
        MesImages(Casse, "Coche4.gif")
        MesImages(Mot, "Coche4.gif")
        MesImages(Haut, "Coche4.gif")
        MesImages(Regexp, "Coche4.gif")
        MesImages(Rechercher, "Rechercher4.gif")
        MesImages(Remplacer, "Remplacer4.gif")
        MesImages(RemplacerTt, "RemplacerTout4.gif")
        ' Undo, redo and undo-all are disabled with the other editing tools. They return only on
        ' the cancelled-open path when text is present, or at the end of a run.
        RTBannuler.Enabled = False
        MesImages(RTBannuler, "AnnulerTout4.gif")
        RTBundo.Enabled = False
        MesImages(RTBundo, "Annuler4.gif")
        RTBredo.Enabled = False
        MesImages(RTBredo, "Refaire4.gif")
        TabCar.Enabled = False
        MesImages(Frm1.TabCar, "TableCaract4.gif")
        SAUVER.Enabled = False
        MesImages(SAUVER, "Sauver4.gif")

        ' The selected target is shown with its image 3 while the file is being chosen. Once a
        ' file is opened, both target buttons switch to the locked image.
        If ACT_PC = True Then
            MesImages(PC, "PC3.gif")
        End If

        If ACT_PLATINE = True Then
            MesImages(PLATINE, "Platine3.gif")
        End If

        ' The branch below relies entirely on OuvertureCancel as this call leaves it.
        OuvrirFichier()

        ' This is the cancelled-open path: it restores the form and runs none of the correction
        ' steps.
        If OuvertureCancel = True Then

            ' A cancelled open deselects the target as well as restoring its normal image.
            If ACT_PC = True Then
                MesImages(PC, "PC1.gif")
                ACT_PC = False
            End If

            If ACT_PLATINE = True Then
                MesImages(PLATINE, "Platine1.gif")
                ACT_PLATINE = False
            End If

            Corr = False
            OPTIONS.Enabled = True
            QUITTER.Enabled = True
            PC.Enabled = True
            PC_OPTIONS.Enabled = True
            PLATINE.Enabled = True
            PLATINE_OPTIONS.Enabled = True
            Ouvrir.Enabled = True
            Mail.Enabled = True

            ' Editing tools come back only if the box still holds text from an earlier load. With
            ' an empty box they stay locked.
            If RTB.Text <> "" Then
                RTB.ReadOnly = False
                RechercherRemplacer.Enabled = True
                MesImages(Casse, "Coche1.gif")
                MesImages(Mot, "Coche1.gif")
                MesImages(Haut, "Coche1.gif")
                MesImages(Regexp, "Coche1.gif")
                MesImages(Rechercher, "Rechercher1.gif")
                MesImages(Remplacer, "Remplacer1.gif")
                MesImages(RemplacerTt, "RemplacerTout1.gif")
                RTBannuler.Enabled = True
                MesImages(RTBannuler, "AnnulerTout1.gif")
                RTBundo.Enabled = True
                MesImages(RTBundo, "Annuler1.gif")
                RTBredo.Enabled = True
                MesImages(RTBredo, "Refaire1.gif")
                TabCar.Enabled = True
                MesImages(TabCar, "TableCaract1.gif")
            End If
        Else
            ' The undo baseline is emptied at the start of a run. In this method it is set again
            ' only at the end, to the cleaned text, so it never holds the text as first opened.
            MaStringAnnulation = ""

            ' The commands are already disabled; this only gives them their locked look. Their
            ' normal images return after the final save.
            MesImages(PC, "PC4.gif")
            MesImages(PC_OPTIONS, "Preferences4.gif")
            MesImages(PLATINE, "Platine4.gif")
            MesImages(PLATINE_OPTIONS, "Preferences4.gif")
            MesImages(Ouvrir, "Dossier4.gif")
            MesImages(OPTIONS, "Options4.gif")
            MesImages(QUITTER, "Quitter4.gif")
            MesImages(Mail, "Mail4.gif")

            ' Infos2 lists step names and Infos3 their statuses, one line each, so the two stay
            ' side by side. Etapes and Statuts hold the finished lines. A step appends "..."
            ' and then swaps it for its status, e.g. "OK" & vbCrLf & "..." becomes "OK" & vbCrLf &
            ' "Annulé".
            Infos2.Text = "Espaces dans le texte"
            ' The first step has no earlier lines, so both boxes are assigned directly with no
            ' leading line break.
            Infos3.Text = "..."
            ' Repaints the pane so "..." is visible before the work starts.
            Application.DoEvents()
            ' These two calls form one reported step. AnnulerCorr is checked only after both, so
            ' the second call is made even if the first ended in a cancel.
            EspacesTexte()
            DATA_RemplRegex("Sigles.dat")
            If AnnulerCorr = True Then
                Infos3.Text = "Annulé"
            Else
                Infos3.Text = "OK"
            End If

            ' These are snapshots of the pane before the next step. Each later step builds its
            ' lines from them, so the text of the previous step is never appended twice.
            Dim Etapes As String = Infos2.Text
            Dim Statuts As String = Infos3.Text

            Application.DoEvents()
            ' vbCr & vbLf is the same pair as vbCrLf. After the first step, Etapes is "Espaces
            ' dans le texte" and Statuts is "OK", so the pane now reads "Espaces dans le texte /
            ' Correction des balises" beside "OK / ...".
            Infos2.Text = Etapes & vbCr & vbLf & "Correction des balises"
            Infos3.Text = Statuts & vbCr & vbLf & "..."
            Application.DoEvents()
            CorrBalises()
            If AnnulerCorr = True Then
                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
            Else
                Infos3.Text = Statuts & vbCr & vbLf & "OK"
            End If

            ' Without this re-snapshot, the next step would build on the old Statuts and erase the
            ' status just written.
            Etapes = Infos2.Text
            Statuts = Infos3.Text
            Application.DoEvents()
            Infos2.Text = Etapes & vbCr & vbLf & "Corrections divers"
            Infos3.Text = Statuts & vbCr & vbLf & "..."
            Application.DoEvents()
            DATA_Rempl("Divers.dat")
            If AnnulerCorr = True Then
                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
            Else
                Infos3.Text = Statuts & vbCr & vbLf & "OK"
            End If
            Etapes = Infos2.Text
            Statuts = Infos3.Text
            Application.DoEvents()

            ' Exactly one of the two letter-swap steps runs, chosen by SelectAutom_LversI.
            If SelectAutom_LversI = True Then
                Infos2.Text = Etapes & vbCr & vbLf & "Correction des l en I"
                Infos3.Text = Statuts & vbCr & vbLf & "..."
                Application.DoEvents()
                LapinEnIguane()
                If AnnulerCorr = True Then
                    Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                Else
                    Infos3.Text = Statuts & vbCr & vbLf & "OK"
                End If
                Etapes = Infos2.Text
                Statuts = Infos3.Text
                Application.DoEvents()
            Else
                Infos2.Text = Etapes & vbCr & vbLf & "Correction des I en l"
                Infos3.Text = Statuts & vbCr & vbLf & "..."
                Application.DoEvents()
                IguaneEnLapin()
                If AnnulerCorr = True Then
                    Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                Else
                    Infos3.Text = Statuts & vbCr & vbLf & "OK"
                End If
                Etapes = Infos2.Text
                Statuts = Infos3.Text
                Application.DoEvents()
            End If

            Infos2.Text = Etapes & vbCr & vbLf & "Guillemets droits"
            Infos3.Text = Statuts & vbCr & vbLf & "..."
            Application.DoEvents()
            ' MonDrapeau is raised before the call, so a step that lowers it is reported as
            ' "Quitté". AnnulerCorr is tested first and wins over both "OK" and "Quitté".
            MonDrapeau = True
            GuillGen()
            If AnnulerCorr = True Then
                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
            ElseIf MonDrapeau = True Then
                Infos3.Text = Statuts & vbCr & vbLf & "OK"
            Else
                Infos3.Text = Statuts & vbCr & vbLf & "Quitté"
            End If
            Etapes = Infos2.Text
            Statuts = Infos3.Text
            Application.DoEvents()

            ' Each optional PC step runs only when its registry value is exactly "OUI". Any other
            ' value, including an empty one, skips the step, and no line is added for it.
            If ACT_PC = True Then
                If BdR.LireParametreDansRegistre("PC.OPTION.MAJUSC") = "OUI" Then
                    Infos2.Text = Etapes & vbCr & vbLf & "Accentuation des majuscules"
                    Infos3.Text = Statuts & vbCr & vbLf & "..."
                    Application.DoEvents()
                    ' The replacement list and Aaccentue make up one step, and their status is
                    ' judged once, after both calls.
                    DATA_Rempl("Majuscules.dat")
                    Aaccentue()
                    If AnnulerCorr = True Then
                        Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                    Else
                        Infos3.Text = Statuts & vbCr & vbLf & "OK"
                    End If
                    Etapes = Infos2.Text
                    Statuts = Infos3.Text
                    Application.DoEvents()
                End If

                If BdR.LireParametreDansRegistre("PC.OPTION.SPEC") = "OUI" Then
                    Infos2.Text = Etapes & vbCr & vbLf & "Création des caractères spéciaux"
                    Infos3.Text = Statuts & vbCr & vbLf & "..."
                    Application.DoEvents()
                    DATA_Rempl("Speciaux.dat")
                    If AnnulerCorr = True Then
                        Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                    Else
                        Infos3.Text = Statuts & vbCr & vbLf & "OK"
                    End If
                    Etapes = Infos2.Text
                    Statuts = Infos3.Text
                    Application.DoEvents()
                End If

                ' The numbers step exists twice: keyed to PC.OPTION.NB here and to PLAT.OPTION.NB
                ' in the player branch. Each copy is gated only by its own target flag.
                If BdR.LireParametreDansRegistre("PC.OPTION.NB") = "OUI" Then
                    Infos2.Text = Etapes & vbCr & vbLf & "Espaces dans les nombres"
                    Infos3.Text = Statuts & vbCr & vbLf & "..."
                    Application.DoEvents()
                    MonDrapeau = True
                    EspacesNb()
                    If AnnulerCorr = True Then
                        Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                    ElseIf MonDrapeau = True Then
                        Infos3.Text = Statuts & vbCr & vbLf & "OK"
                    Else
                        Infos3.Text = Statuts & vbCr & vbLf & "Quitté"
                    End If
                    Etapes = Infos2.Text
                    Statuts = Infos3.Text
                    Application.DoEvents()
                End If
            End If

            ' PLAT.MODELE picks the player work. The named firmware always strips tags and then
            ' runs PlatineKiss. "Autre" strips tags only when its option is "OUI". Any other model
            ' value skips this block.
            If ACT_PLATINE = True Then
                Select Case BdR.LireParametreDansRegistre("PLAT.MODELE")
                    Case "KiSS DP-1000 firmware 2.76"
                        Infos2.Text = Etapes & vbCr & vbLf & "Suppression des balises"
                        Infos3.Text = Statuts & vbCr & vbLf & "..."
                        Application.DoEvents()
                        SupprBalises()
                        If AnnulerCorr = True Then
                            Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                        Else
                            Infos3.Text = Statuts & vbCr & vbLf & "OK"
                        End If
                        Etapes = Infos2.Text
                        Statuts = Infos3.Text
                        Application.DoEvents()
                        ' This step label takes two lines, so Infos3 gets an extra line break to
                        ' keep the status beside the label's second line. For example, "OK"
                        ' becomes "OK", a blank line, then "...".
                        Infos2.Text = Etapes & vbCr & vbLf & "Suppr. des caract. incompatibles" & vbCr & vbLf & "    avec les platines"
                        Infos3.Text = Statuts & vbCr & vbLf & vbCr & vbLf & "..."
                        Application.DoEvents()
                        PlatineKiss()
                        If AnnulerCorr = True Then
                            Infos3.Text = Statuts & vbCr & vbLf & vbCr & vbLf & "Annulé"
                        Else
                            Infos3.Text = Statuts & vbCr & vbLf & vbCr & vbLf & "OK"
                        End If
                        Etapes = Infos2.Text
                        Statuts = Infos3.Text
                        Application.DoEvents()
                    Case "Autre"
                        If BdR.LireParametreDansRegistre("PLAT.OPTION.BALISE") = "OUI" Then
                            Infos2.Text = Etapes & vbCr & vbLf & "Suppression des balises"
                            Infos3.Text = Statuts & vbCr & vbLf & "..."
                            Application.DoEvents()
                            SupprBalises()
                            If AnnulerCorr = True Then
                                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                            Else
                                Infos3.Text = Statuts & vbCr & vbLf & "OK"
                            End If
                            Etapes = Infos2.Text
                            Statuts = Infos3.Text
                            Application.DoEvents()
                        End If
                End Select

                If BdR.LireParametreDansRegistre("PLAT.OPTION.NB") = "OUI" Then
                    Infos2.Text = Etapes & vbCr & vbLf & "Espaces dans les nombres"
                    Infos3.Text = Statuts & vbCr & vbLf & "..."
                    Application.DoEvents()
                    MonDrapeau = True
                    EspacesNb()
                    If AnnulerCorr = True Then
                        Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                    ElseIf MonDrapeau = True Then
                        Infos3.Text = Statuts & vbCr & vbLf & "OK"
                    Else
                        Infos3.Text = Statuts & vbCr & vbLf & "Quitté"
                    End If
                    Etapes = Infos2.Text
                    Statuts = Infos3.Text
                    Application.DoEvents()
                End If
            End If

            ' Saved before spell checking, so the file passed to Word_Orthog holds the text as
            ' corrected so far.
            RTB.SaveFile(PathS & "\" & NomFichier, RichTextBoxStreamType.PlainText)

            If ACT_PC = True Then
                If BdR.LireParametreDansRegistre("PC.OPTION.ORTHOG") = "OUI" Then

                    ' PC.ORTHOG.CB chooses the checker: "MS Word", "NetSpell", or anything else,
                    ' which only shows a message and adds no progress line.
                    Select Case BdR.LireParametreDansRegistre("PC.ORTHOG.CB")
                        Case "MS Word"
                            Infos2.Text = Etapes & vbCr & vbLf & "Lancement de Word"
                            Infos3.Text = Statuts & vbCr & vbLf & "..."
                            Application.DoEvents()
                            MonDrapeau = True
                            ' The label is changed to "Correction orthographique" after the call
                            ' returns. A lowered MonDrapeau is reported as "Echec" here, not
                            ' "Quitté".
                            Word_Orthog(PathS & "\" & NomFichier, True)
                            Infos2.Text = Etapes & vbCr & vbLf & "Correction orthographique"
                            If AnnulerCorr = True Then
                                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                            ElseIf MonDrapeau = True Then
                                Infos3.Text = Statuts & vbCr & vbLf & "OK"
                            Else
                                Infos3.Text = Statuts & vbCr & vbLf & "Echec"
                            End If
                            Etapes = Infos2.Text
                            Statuts = Infos3.Text
                            Application.DoEvents()
                        Case "NetSpell"
                            ' The dictionary folder is set before the check starts. A failure to
                            ' start the check is what the catch message blames on the dictionary.
                            WordDictionary.DictionaryFolder = PATH_DALRIRA & "\data\"
                            Infos2.Text = Etapes & vbCr & vbLf & "Orthographe : NetSpell"
                            Infos3.Text = Statuts & vbCr & vbLf & "..."
                            ' The NetSpell panel is enabled with all its action buttons disabled.
                            ' In this method they are only given locked images after the check.
                            ORTHOG.Enabled = True
                            Ignore.Enabled = False
                            IgnoreAll.Enabled = False
                            Replace.Enabled = False
                            ReplaceAll.Enabled = False
                            AddWord.Enabled = False
                            NetSpell_Cancel.Enabled = False
                            SauverNetSpell.Enabled = False
                            Application.DoEvents()
                            MonDrapeau = True
                            ' If the run was already cancelled, the checker is never started and
                            ' the step is marked "Annulé".
                            If AnnulerCorr = False Then
                                SpellChecker.Text = RTB.Text
                                EndSpellChecker = False
                                Try
                                    ' With ShowDialog False, the library shows no window of its
                                    ' own, so the check is carried out through this form's panel
                                    ' instead.
                                    SpellChecker.ShowDialog = False
                                    SpellChecker.SpellCheck()
                                    ' An empty text gives nothing to check, so the flag is set at
                                    ' once and the wait below ends immediately.
                                    If SpellChecker.Text = "" Then EndSpellChecker = True
                                    ' During the check the text and the search tools are reopened,
                                    ' so the user can also edit by hand.
                                    RTB.ReadOnly = False
                                    RechercherRemplacer.Enabled = True
                                    MesImages(Casse, "Coche1.gif")
                                    MesImages(Mot, "Coche1.gif")
                                    MesImages(Haut, "Coche1.gif")
                                    MesImages(Regexp, "Coche1.gif")
                                    MesImages(Rechercher, "Rechercher1.gif")
                                    MesImages(Remplacer, "Remplacer1.gif")
                                    MesImages(RemplacerTt, "RemplacerTout1.gif")
                                    If Frm1.TabControl.SelectedTab Is Frm1.CorrSA Then Frm1.TabControl.SelectedTab = Frm1.RechercherRemplacer
                                    RTB.Focus()
                                Catch ex As Exception
                                    MsgBox("Echec lors du lancement de NetSpell, le dictionnaire est-il à sa place ?")
                                    Infos3.Text = Statuts & vbCr & vbLf & "Echec"
                                    ' No check runs, so nothing will end it: the wait below is
                                    ' skipped and the step is not reported as OK.
                                    EndSpellChecker = True
                                    MonDrapeau = False
                                End Try
                                ' Nothing inside this loop sets EndSpellChecker. It ends only when
                                ' code run through DoEvents sets the flag, so the whole run stays
                                ' parked here until the check is finished.
                                Do Until EndSpellChecker = True
                                    Application.DoEvents()
                                Loop
                                ' The tools are locked again, and the text is saved straight away,
                                ' so spelling changes reach the file before the later steps run.
                                RTB.ReadOnly = True
                                RechercherRemplacer.Enabled = False
                                MesImages(Casse, "Coche4.gif")
                                MesImages(Mot, "Coche4.gif")
                                MesImages(Haut, "Coche4.gif")
                                MesImages(Regexp, "Coche4.gif")
                                MesImages(Rechercher, "Rechercher4.gif")
                                MesImages(Remplacer, "Remplacer4.gif")
                                MesImages(RemplacerTt, "RemplacerTout4.gif")
                                RTB.SaveFile(PathS & "\" & NomFichier, RichTextBoxStreamType.PlainText)
                                ' On the catch path MonDrapeau is False, so the "Echec" written
                                ' there is replaced here by "Quitté".
                                If MonDrapeau = True Then
                                    Infos3.Text = Statuts & vbCr & vbLf & "OK"
                                Else
                                    Infos3.Text = Statuts & vbCr & vbLf & "Quitté"
                                End If
                            Else
                                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                            End If
                            ' The panel is cleared and locked whether or not a check actually ran.
                            Word.Text = ""
                            NetSpell_Corrections.Items.Clear()
                            ORTHOG.Enabled = False
                            MesImages(Ignore, "Ignorer4.gif")
                            MesImages(IgnoreAll, "IgnorerTout4.gif")
                            MesImages(Replace, "Accepter4.gif")
                            MesImages(ReplaceAll, "AccepterTout4.gif")
                            MesImages(AddWord, "Ajouter4.gif")
                            MesImages(NetSpell_Cancel, "Annuler4.gif")
                            MesImages(SauverNetSpell, "ModifManuelle4.gif")
                            Etapes = Infos2.Text
                            Statuts = Infos3.Text
                            Application.DoEvents()
                        ' An unknown checker name only raises the message. Etapes and Statuts are
                        ' left unchanged, so the next step follows the previous one directly.
                        Case Else
                            MsgBox("Le correcteur d'orthographe spécifié n'est pas correct")
                    End Select
                End If

                ' For the PC target, chevron quotes are applied after spelling, so they work on
                ' the spell-checked text.
                If BdR.LireParametreDansRegistre("PC.OPTION.GUILL.FR") = "OUI" Then
                    Infos2.Text = Etapes & vbCr & vbLf & "Guillemets en chevron"
                    Infos3.Text = Statuts & vbCr & vbLf & "..."
                    Application.DoEvents()
                    MonDrapeau = True
                    GuillFr()
                    If AnnulerCorr = True Then
                        Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                    ElseIf MonDrapeau = True Then
                        Infos3.Text = Statuts & vbCr & vbLf & "OK"
                    Else
                        Infos3.Text = Statuts & vbCr & vbLf & "Quitté"
                    End If

                    Etapes = Infos2.Text
                    Statuts = Infos3.Text
                    Application.DoEvents()
                End If
            End If

            ' For the player target, spelling runs first and the model-specific steps run after
            ' it.
            If ACT_PLATINE = True Then

                If BdR.LireParametreDansRegistre("PLAT.OPTION.ORTHOG") = "OUI" Then

                    ' This block mirrors the PC spelling step but reads the PLAT registry names.
                    Select Case BdR.LireParametreDansRegistre("PLAT.ORTHOG.CB")
                        Case "MS Word"
                            Infos2.Text = Etapes & vbCr & vbLf & "Lancement de Word"
                            Infos3.Text = Statuts & vbCr & vbLf & "..."
                            Application.DoEvents()
                            MonDrapeau = True
                            Word_Orthog(PathS & "\" & NomFichier, True)
                            Infos2.Text = Etapes & vbCr & vbLf & "Correction orthographique"
                            If AnnulerCorr = True Then
                                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                            ElseIf MonDrapeau = True Then
                                Infos3.Text = Statuts & vbCr & vbLf & "OK"
                            Else
                                Infos3.Text = Statuts & vbCr & vbLf & "Echec"
                            End If
                            Etapes = Infos2.Text
                            Statuts = Infos3.Text
                            Application.DoEvents()
                        Case "NetSpell"
                            ' Same NetSpell sequence as in the PC branch, including the save once
                            ' the check is finished.
                            WordDictionary.DictionaryFolder = PATH_DALRIRA & "\data\"
                            Infos2.Text = Etapes & vbCr & vbLf & "Orthographe : NetSpell"
                            Infos3.Text = Statuts & vbCr & vbLf & "..."
                            ORTHOG.Enabled = True
                            Ignore.Enabled = False
                            IgnoreAll.Enabled = False
                            Replace.Enabled = False
                            ReplaceAll.Enabled = False
                            AddWord.Enabled = False
                            NetSpell_Cancel.Enabled = False
                            SauverNetSpell.Enabled = False
                            Application.DoEvents()
                            MonDrapeau = True
                            If AnnulerCorr = False Then
                                SpellChecker.Text = RTB.Text
                                EndSpellChecker = False
                                Try
                                    SpellChecker.ShowDialog = False
                                    SpellChecker.SpellCheck()
                                    If SpellChecker.Text = "" Then EndSpellChecker = True
                                    RTB.ReadOnly = False
                                    RechercherRemplacer.Enabled = True
                                    MesImages(Casse, "Coche1.gif")
                                    MesImages(Mot, "Coche1.gif")
                                    MesImages(Haut, "Coche1.gif")
                                    MesImages(Regexp, "Coche1.gif")
                                    MesImages(Rechercher, "Rechercher1.gif")
                                    MesImages(Remplacer, "Remplacer1.gif")
                                    MesImages(RemplacerTt, "RemplacerTout1.gif")
                                    If Frm1.TabControl.SelectedTab Is Frm1.CorrSA Then Frm1.TabControl.SelectedTab = Frm1.RechercherRemplacer
                                    RTB.Focus()
                                Catch ex As Exception
                                    MsgBox("Echec lors du lancement de NetSpell, le dictionnaire est-il à sa place ?")
                                    Infos3.Text = Statuts & vbCr & vbLf & "Echec"
                                    EndSpellChecker = True
                                    MonDrapeau = False
                                End Try
                                Do Until EndSpellChecker = True
                                    Application.DoEvents()
                                Loop
                                RTB.ReadOnly = True
                                RechercherRemplacer.Enabled = False
                                MesImages(Casse, "Coche4.gif")
                                MesImages(Mot, "Coche4.gif")
                                MesImages(Haut, "Coche4.gif")
                                MesImages(Regexp, "Coche4.gif")
                                MesImages(Rechercher, "Rechercher4.gif")
                                MesImages(Remplacer, "Remplacer4.gif")
                                MesImages(RemplacerTt, "RemplacerTout4.gif")
                                RTB.SaveFile(PathS & "\" & NomFichier, RichTextBoxStreamType.PlainText)

                                If MonDrapeau = True Then
                                    Infos3.Text = Statuts & vbCr & vbLf & "OK"
                                Else
                                    Infos3.Text = Statuts & vbCr & vbLf & "Quitté"
                                End If
                            Else
                                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                            End If
                            Word.Text = ""
                            NetSpell_Corrections.Items.Clear()
                            ORTHOG.Enabled = False
                            MesImages(Ignore, "Ignorer4.gif")
                            MesImages(IgnoreAll, "IgnorerTout4.gif")
                            MesImages(Replace, "Accepter4.gif")
                            MesImages(ReplaceAll, "AccepterTout4.gif")
                            MesImages(AddWord, "Ajouter4.gif")
                            MesImages(NetSpell_Cancel, "Annuler4.gif")
                            MesImages(SauverNetSpell, "ModifManuelle4.gif")
                            Etapes = Infos2.Text
                            Statuts = Infos3.Text
                            Application.DoEvents()
                        Case Else
                            MsgBox("Le correcteur d'orthographe spécifié n'est pas correct")
                    End Select
                End If

                ' For the named firmware, nothing more happens after spelling. "Autre" runs its
                ' optional quote, capital-letter and special-character steps, then always runs
                ' PlatineAutre last.
                Select Case BdR.LireParametreDansRegistre("PLAT.MODELE")
                    Case "KiSS DP-1000 firmware 2.76"
                        Exit Select
                    Case "Autre"
                        If BdR.LireParametreDansRegistre("PLAT.OPTION.GUILL.FR") = "OUI" Then
                            Infos2.Text = Etapes & vbCr & vbLf & "Guillemets en chevron"
                            Infos3.Text = Statuts & vbCr & vbLf & "..."
                            Application.DoEvents()
                            MonDrapeau = True
                            GuillFr()
                            If AnnulerCorr = True Then
                                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                            ElseIf MonDrapeau = True Then
                                Infos3.Text = Statuts & vbCr & vbLf & "OK"
                            Else
                                Infos3.Text = Statuts & vbCr & vbLf & "Quitté"
                            End If
                            Etapes = Infos2.Text
                            Statuts = Infos3.Text
                            Application.DoEvents()
                        End If
                        If BdR.LireParametreDansRegistre("PLAT.OPTION.MAJUSC") = "OUI" Then
                            Infos2.Text = Etapes & vbCr & vbLf & "Accentuation des majuscules"
                            Infos3.Text = Statuts & vbCr & vbLf & "..."
                            Application.DoEvents()
                            DATA_Rempl("Majuscules.dat")
                            Aaccentue()
                            If AnnulerCorr = True Then
                                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                            Else
                                Infos3.Text = Statuts & vbCr & vbLf & "OK"
                            End If
                            Etapes = Infos2.Text
                            Statuts = Infos3.Text
                            Application.DoEvents()
                        End If
                        If BdR.LireParametreDansRegistre("PLAT.OPTION.SPEC") = "OUI" Then
                            Infos2.Text = Etapes & vbCr & vbLf & "Création des caractères spéciaux"
                            Infos3.Text = Statuts & vbCr & vbLf & "..."
                            Application.DoEvents()
                            DATA_Rempl("Speciaux.dat")
                            If AnnulerCorr = True Then
                                Infos3.Text = Statuts & vbCr & vbLf & "Annulé"
                            Else
                                Infos3.Text = Statuts & vbCr & vbLf & "OK"
                            End If
                            Etapes = Infos2.Text
                            Statuts = Infos3.Text
                            Application.DoEvents()
                        End If
                        ' Unlike the optional steps above it, this step has no registry gate for
                        ' "Autre".
                        Infos2.Text = Etapes & vbCr & vbLf & "Suppr. des caract. incompatibles" & vbCr & vbLf & "    avec les platines"
                        Infos3.Text = Statuts & vbCr & vbLf & vbCr & vbLf & "..."
                        Application.DoEvents()
                        PlatineAutre()
                        If AnnulerCorr = True Then
                            Infos3.Text = Statuts & vbCr & vbLf & vbCr & vbLf & "Annulé"
                        Else
                            Infos3.Text = Statuts & vbCr & vbLf & vbCr & vbLf & "OK"
                        End If
                        Etapes = Infos2.Text
                        Statuts = Infos3.Text
                        Application.DoEvents()
                End Select
            End If

            ' The final save captures every step, including the ones that ran after the last
            ' NetSpell save.
            RTB.SaveFile(PathS & "\" & NomFichier, RichTextBoxStreamType.PlainText)
            MesImages(PC, "PC1.gif")
            MesImages(PC_OPTIONS, "Preferences1.gif")
            MesImages(PLATINE, "Platine1.gif")
            MesImages(PLATINE_OPTIONS, "Preferences1.gif")
            MesImages(OPTIONS, "Options1.gif")
            MesImages(QUITTER, "Quitter1.gif")
            MesImages(Ouvrir, "Dossier1.gif")
            MesImages(Mail, "Mail1.gif")
            ' The doubled separator is collapsed for display only. For example, PathS "C:\txt\"
            ' and NomFichier "a.txt" give "C:\txt\\a.txt", which is shown as "C:\txt\a.txt". The
            ' save calls use the raw concatenation.
            Infos.Text = PathS & "\" & NomFichier
            Infos.Text = Infos.Text.Replace("\\", "\")
            ' InfosInit keeps the shown path as the pane's reference text.
            InfosInit = Infos.Text
            ' The summary follows a blank line. It reports "annulé" if AnnulerCorr was raised at
            ' any point in the run.
            If AnnulerCorr = True Then
                Infos2.Text = Infos2.Text & vbCr & vbLf & vbCr & vbLf & "Nettoyage annulé..."
            Else
                Infos2.Text = Infos2.Text & vbCr & vbLf & vbCr & vbLf & "Nettoyage effectué !"
            End If

            ' Unlocks the same eight commands that were disabled at the start, together with the
            ' editing tools.
            OPTIONS.Enabled = True
            QUITTER.Enabled = True
            PC.Enabled = True
            PC_OPTIONS.Enabled = True
            PLATINE.Enabled = True
            PLATINE_OPTIONS.Enabled = True
            Ouvrir.Enabled = True
            Mail.Enabled = True
            RTB.ReadOnly = False
            RechercherRemplacer.Enabled = True
            MesImages(Casse, "Coche1.gif")
            MesImages(Mot, "Coche1.gif")
            MesImages(Haut, "Coche1.gif")
            MesImages(Regexp, "Coche1.gif")
            MesImages(Rechercher, "Rechercher1.gif")
            MesImages(Remplacer, "Remplacer1.gif")
            MesImages(RemplacerTt, "RemplacerTout1.gif")
            If Frm1.TabControl.SelectedTab Is Frm1.CorrSA Then Frm1.TabControl.SelectedTab = Frm1.RechercherRemplacer
            RTBannuler.Enabled = True
            MesImages(RTBannuler, "AnnulerTout1.gif")
            RTBundo.Enabled = True
            MesImages(RTBundo, "Annuler1.gif")
            RTBredo.Enabled = True
            MesImages(RTBredo, "Refaire1.gif")
            TabCar.Enabled = True
            MesImages(TabCar, "TableCaract1.gif")
            ' The cleaned text becomes the undo baseline, so undo-all returns to the corrected
            ' text, not the text as first opened.
            MaStringAnnulation = RTB.Text

            ' Both flags are cleared only here. Once AnnulerCorr is raised, it stays raised until
            ' this point, so every later step in the same run is reported as "Annulé".
            Corr = False
            AnnulerCorr = False
        End If

    End Sub

#End Region

End Class
