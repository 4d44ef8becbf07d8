''' <summary>
''' Tests spell checking during cleaning runs. They drive the NetSpell panel through Geste, check
''' that a missing dictionary does not stop either run, and check that Word_Orthog reloads the saved
''' file into RTB. Settings are seeded through BdR before each run.
''' </summary>
Public Class OrthographeTests

    <Fact>
    Public Sub NetSpellSignaleLeMotInconnuRemplaceEtSArreteSurAnnuler()
        Demarrer()
        BdR.EcrireParametreDansRegistre("PC.OPTION.ORTHOG", "OUI")
        BdR.EcrireParametreDansRegistre("PC.ORTHOG.CB", "NetSpell")
        Dim Suggestions As New List(Of String)
        Geste = Sub()
                    ' Geste acts only while Replace is enabled, which means a word is waiting for
                    ' a decision.
                    If Not M0.Frm1.Replace.Enabled Then Return
                    If M0.Frm1.Word.Text = "tres" Then
                        Suggestions.AddRange(M0.Frm1.NetSpell_Corrections.Items.Cast(Of String)())
                        M0.Frm1.Word.Text = "très"
                        Appeler(M0.Frm1, "Replace_Click")
                    Else
                        ' Any other word, such as "zorglub", cancels the check. So the run ends
                        ' with Quitté followed by OK in Infos3.
                        Appeler(M0.Frm1, "NetSpell_Cancel_Click")
                    End If
                End Sub
        Dim Chemin As String = Srt("1", "00:00:01,000 --> 00:00:03,000", "Il est tres tard, zorglub.")
        Appeler(M0.Frm1, "PC_Click")
        Assert.Contains("très", Suggestions)
        Assert.Contains("Il est très tard, zorglub.", IO.File.ReadAllText(Chemin))
        Assert.EndsWith("Quitté" & vbCrLf & "OK", M0.Frm1.Infos3.Text)
    End Sub

    <Fact>
    Public Sub SansDictionnaireNetSpellEchoueSansBloquerLeNettoyage()
        ' A new form is created before Demarrer, because the dictionary file is changed on this
        ' form and must not carry over from other tests.
        M0.Frm1 = New F1_Start
        Demarrer()
        M0.Frm1.WordDictionary.DictionaryFile = "Absent.dic"
        BdR.EcrireParametreDansRegistre("PC.OPTION.ORTHOG", "OUI")
        BdR.EcrireParametreDansRegistre("PC.ORTHOG.CB", "NetSpell")
        BdR.EcrireParametreDansRegistre("PLAT.OPTION.ORTHOG", "OUI")
        BdR.EcrireParametreDansRegistre("PLAT.ORTHOG.CB", "NetSpell")
        Geste = Sub()
                    ' Without an end to the check the run would wait for ever, its panel's buttons off.
                    If M0.Frm1.ORTHOG.Enabled AndAlso Messages.Count > 0 Then M0.Frm1.EndSpellChecker = True
                End Sub
        Try
            ' Both cleaning buttons must report the same failure and still finish the cleaning.
            For Each Bouton As String In {"PC_Click", "PLATINE_Click"}
                Messages.Clear()
                Srt("1", "00:00:01,000 --> 00:00:03,000", "Il est tard.")
                Appeler(M0.Frm1, Bouton)
                Assert.Equal({"Echec lors du lancement de NetSpell, le dictionnaire est-il à sa place ?"}, Messages)
                ' Infos2 and Infos3 hold matching lines, so the status at the index of
                ' "Orthographe : NetSpell" belongs to that step.
                Assert.Equal("Quitté", Split(M0.Frm1.Infos3.Text, vbCrLf)(Array.IndexOf(Split(M0.Frm1.Infos2.Text, vbCrLf), "Orthographe : NetSpell")))
                Assert.Contains("Nettoyage effectué !", M0.Frm1.Infos2.Text)
            Next
        Finally
            ' The next tests get a form with its dictionary.
            M0.Frm1 = New F1_Start
        End Try
    End Sub

    <Fact>
    Public Sub WordRechargeLeFichierSauve()
        Demarrer()
        Srt("Texte sauvé.")
        ' Points Word_Orthog at film.srt in the folder of the file that was just written.
        M0.PathS = IO.Path.GetDirectoryName(Fichier)
        M0.NomFichier = "film.srt"
        M0.Frm1.RTB.Text = "Autre texte"
        M0.MonDrapeau = True
        M7_Orthogr.Word_Orthog(Fichier, True)
        ' The saved text replaces "Autre texte" in RTB, with a trailing line feed, and MonDrapeau
        ' stays True.
        Assert.Equal("Texte sauvé." & vbLf, M0.Frm1.RTB.Text)
        Assert.True(M0.MonDrapeau)
    End Sub

End Class
