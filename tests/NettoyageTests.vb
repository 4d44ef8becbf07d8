''' <summary>
''' Runs the cleaning, both whole and one step at a time. The whole runs, PC_Click and
''' PLATINE_Click, read the file that Srt names and write their result back into it. Single steps
''' are run through Apres. A step that stops on the program's panel is answered by Geste, which the
''' timer calls at each tick, and which acts only while M0.PAUSE is set. Settings are Demarrer's
''' defaults unless a test writes its own before the run.
''' </summary>
Public Class NettoyageTests

    ''' <summary>
    ''' Puts Texte in the box, runs one step and returns what the step left in RTB.
    ''' </summary>
    Private Shared Function Apres(ByVal Texte As String, ByVal Etape As Action) As String
        M0.Frm1.RTB.Text = Texte
        Etape()
        Return M0.Frm1.RTB.Text
    End Function

    <Fact>
    Public Sub LeNettoyagePCCorrigeEtSauveLeFichier()
        Demarrer()
        Dim Chemin As String = Srt("1", "00:00:01,000 --> 00:00:03,000", "Bonjour ,ca va ?<i>Etait</i> un coeur.")
        Appeler(M0.Frm1, "Regexp_Click")
        Appeler(M0.Frm1, "PC_Click")
        Assert.False(M0.ACT_Regexp)
        Assert.True(M0.Frm1.Mot.Enabled)
        Dim Resultat As String = IO.File.ReadAllText(Chemin)
        Assert.Contains("Bonjour, ça va ? <i>Était</i> un cœur.", Resultat)
        Dim Copie As String = IO.Path.Combine(IO.Path.GetDirectoryName(Chemin), "film (Avant DALRIRA 2.3).srt")
        Assert.Contains("Bonjour ,ca va ?", IO.File.ReadAllText(Copie))
        Assert.Contains("Nettoyage effectué !", M0.Frm1.Infos2.Text)
        ' A second run on the cleaned file keeps the first backup, the original.
        Appeler(M0.Frm1, "PC_Click")
        Assert.Contains("Bonjour ,ca va ?", IO.File.ReadAllText(Copie))
    End Sub

    <Fact>
    Public Sub UnFichierAuxFinsDeLigneCRLFSortCommeSonJumeauLF()
        Demarrer()
        Dim Lignes As String() = {"1", "00:00:01,000 --> 00:00:03,000", "-Bonjour ,toi?", "-Oui!Fin .", "", "2", "00:00:04,000 --> 00:00:06,000", "Il a dit : non."}
        Dim Chemin As String = Srt(Lignes)
        Appeler(M0.Frm1, "PC_Click")
        Dim ResultatLF As String = IO.File.ReadAllText(Chemin)
        Assert.DoesNotContain(" " & vbLf, ResultatLF)
        Assert.EndsWith("non." & vbLf, ResultatLF)
        ' Srt gives a fresh folder, so the CRLF run has no earlier backup; it must then write the
        ' very same bytes, line feeds only.
        Chemin = Srt(Lignes)
        IO.File.WriteAllText(Chemin, IO.File.ReadAllText(Chemin).Replace(vbLf, vbCrLf))
        Appeler(M0.Frm1, "PC_Click")
        Assert.Equal(ResultatLF, IO.File.ReadAllText(Chemin))
    End Sub

    <Fact>
    Public Sub LaPlatineKissPerdSesBalisesEtSesCaracteresIncompatibles()
        Demarrer()
        Dim Chemin As String = Srt("1", "00:00:01,000 --> 00:00:03,000", "<i>Un cœur</i> [noir] <b>à</b> 5 €.")
        ' Demarrer's default model is the KiSS one with PLAT.OPTION.BALISE on: tags go, œ turns to
        ' oe, brackets to braces and € to E, while à and the time line stay.
        Appeler(M0.Frm1, "PLATINE_Click")
        Dim Resultat As String = IO.File.ReadAllText(Chemin)
        Assert.Contains("00:00:01,000 --> 00:00:03,000", Resultat)
        Assert.Contains("Un coeur {noir} à 5 E.", Resultat)
    End Sub

    <Fact>
    Public Sub LaPlatineAutreGardeLesBalisesSelonSonReglage()
        Demarrer()
        BdR.EcrireParametreDansRegistre("PLAT.MODELE", "Autre")
        BdR.EcrireParametreDansRegistre("PLAT.OPTION.BALISE", "NON")
        BdR.EcrireParametreDansRegistre("PLAT.OPTION.SPEC", "OUI")
        Dim Chemin As String = Srt("1", "00:00:01,000 --> 00:00:03,000", "<i>Mon coeur</i> [noir] ½.")
        ' With model Autre and tags kept, « and » replace the tag brackets, coeur turns to cœur
        ' and ½ to 1/2.
        Appeler(M0.Frm1, "PLATINE_Click")
        Assert.Contains("«i»Mon cœur«/i» {noir} 1/2.", IO.File.ReadAllText(Chemin))
    End Sub

    <Fact>
    Public Sub EchapAnnuleLeNettoyageEnCours()
        Demarrer()
        ' While the run waits on its panel, Escape (Chr 27) is pressed and then OK, which ends the
        ' run at that pause.
        Geste = Sub()
                    If M0.PAUSE Then
                        Appeler(M0.Frm1, "F1_Start_KeyPress", New KeyPressEventArgs(Chr(27)))
                        Appeler(M0.Frm1, "NB_OK_Click")
                    End If
                End Sub
        Dim Chemin As String = Srt("1", "00:00:01,000 --> 00:00:03,000", "Il dit""oui"" a coeur.")
        Appeler(M0.Frm1, "PC_Click")
        Assert.Contains("Nettoyage annulé...", M0.Frm1.Infos2.Text)
        Assert.EndsWith("Annulé", M0.Frm1.Infos3.Text)
        ' The file keeps what was done before the pause, such as the space after the first quote,
        ' and nothing after it: coeur stays.
        Assert.Contains("Il dit"" oui"" a coeur.", IO.File.ReadAllText(Chemin))
        Assert.False(M0.AnnulerCorr)
    End Sub

    <Fact>
    Public Sub LesRèglesDeTexteDeBalisesEtDeLettres()
        Demarrer()
        ' The spacing step: no space before a comma and one after it, one on each side of ? and !,
        ' none before the final period, one after a leading dash.
        Assert.Equal("Bonjour, toi ? Oui ! Fin." & vbLf & "- Non", Apres("Bonjour ,toi?Oui!Fin ." & vbLf & "-Non", AddressOf M1_Espaces.EspacesTexte))
        ' The tag step drops a tag inside a word, joins two touching <i> tags, and moves a leading
        ' dash inside the tag.
        Assert.Equal("mot <i>ab cd</i>" & vbLf & "<i>- Oui</i>", Apres("m<i>o</i>t <i>ab</i><i> cd</i>" & vbLf & "- <i>Oui</i>", AddressOf M5_Balises.CorrBalises))
        Assert.Equal("Un mot <font>x</font>", Apres("<i>Un</i> <b>mot</b> <font>x</font>", AddressOf M5_Balises.SupprBalises))
        Assert.Equal("Oui. Ici, Il Ils", Apres("Oui. lci, ll lls", AddressOf M2_IguaneLapin.LapinEnIguane))
        Assert.Equal("la belle, Il a dit", Apres("Ia beIle, II a dit", AddressOf M2_IguaneLapin.IguaneEnLapin))
    End Sub

    <Fact>
    Public Sub LesGuillemetsSuiventLeChoixDuPanneau()
        Demarrer()
        Geste = Sub()
                    If M0.PAUSE Then
                        Appeler(M0.Frm1, "NB2_Click")
                        Appeler(M0.Frm1, "NB_OK_Click")
                    End If
                End Sub
        Assert.Equal("Il dit ""oui"" puis.", Apres("Il dit""oui"" puis.", AddressOf M3_Guillemets.GuillGen))
        Geste = Sub()
                    If M0.PAUSE Then
                        ' The closing quote takes the label's text, " »", so nothing comes between
                        ' it and x.
                        M0.Frm1.Lab_NB3.Text = " »"
                        Appeler(M0.Frm1, "NB_OK_Click")
                    End If
                End Sub
        Assert.Equal("Il dit « oui »x", Apres("Il dit ""oui""x", AddressOf M3_Guillemets.GuillFr))
        Geste = Sub()
                    If M0.PAUSE Then Appeler(M0.Frm1, "NB_Annuler_Click")
                End Sub
        ' Cancelling the panel clears MonDrapeau, leaves the quotes alone and shows the warning
        ' below.
        M0.MonDrapeau = True
        Assert.Equal("a""b", Apres("a""b", AddressOf M3_Guillemets.GuillGen))
        Assert.False(M0.MonDrapeau)
        Assert.Contains("Vous laissez des guillemets non corrigés. L'algorithme de mise en forme des guillemets en chevron ne pourra pas les traiter.", Messages)
    End Sub

    <Fact>
    Public Sub LeAIsoleDevientAAccentueSurOK()
        Demarrer()
        Geste = Sub()
                    If M0.PAUSE Then Appeler(M0.Frm1, "NB_OK_Click")
                End Sub
        Assert.Equal("Rendez-vous À demain.", Apres("Rendez-vous A demain.", AddressOf M4_CaractEvol.Aaccentue))
    End Sub

    <Fact>
    Public Sub LesNombresSArretentAvantTroisChiffresSelonLeReglageDuParcours()
        Demarrer()
        Geste = Sub()
                    If M0.PAUSE Then Appeler(M0.Frm1, "NB_OK_Click")
                End Sub
        M0.MonDrapeau = True
        ' 12345 becomes 12 345, 10 h 30 becomes 10h30, 3.5 becomes 3,5, and 100 g stays;
        ' MonDrapeau ends False.
        Assert.Equal("Il a 12 345 euros, 10h30 et 3,5 kg ou 100 g.", Apres("Il a 12345 euros, 10 h 30 et 3.5 kg ou 100 g.", AddressOf M1_Espaces.EspacesNb))
        Assert.False(M0.MonDrapeau)
        Assert.Equal("En 1998 il a 12 345 euros.", Apres("En 1998 il a 12345 euros.", AddressOf M1_Espaces.EspacesNb))
        BdR.EcrireParametreDansRegistre("PLAT.OPTION.NB23", "OUI")
        M0.ACT_PLATINE = True
        M0.MonDrapeau = True
        ' With the platine run and PLAT.OPTION.NB23 on, MonDrapeau stays True; Finally restores PC
        ' mode even on failure.
        Try
            Apres("Il a 100 g.", AddressOf M1_Espaces.EspacesNb)
        Finally
            M0.ACT_PLATINE = False
        End Try
        Assert.True(M0.MonDrapeau)
    End Sub

    <Fact>
    Public Sub LesPlatinesRemplacentLesCaracteresQuellesNAffichentPas()
        Demarrer()
        Dim Texte As String = "00:00:01,000 --> 00:00:02,000" & vbLf & "<Œuvre> [É] © ½"
        ' KiSS writes Œ as OE and drops É's accent, while Autre keeps both; both give « » for
        ' angle brackets, braces for square ones, (c) and 1/2.
        Assert.Equal("00:00:01,000 --> 00:00:02,000" & vbLf & "«OEuvre» {E} (c) 1/2", Apres(Texte, AddressOf M6_Platines.PlatineKiss))
        Assert.Equal("00:00:01,000 --> 00:00:02,000" & vbLf & "«Œuvre» {É} (c) 1/2", Apres(Texte, AddressOf M6_Platines.PlatineAutre))
    End Sub

    <Fact>
    Public Sub LesFichiersDeDonneesRemplacent()
        Demarrer()
        ' Speciaux gives œ, Divers undoes a doubled dash, and Sigles, read as regular expressions,
        ' removes the dots of Mme. and O.K. and the spaces in the web address.
        Assert.Equal("Mon cœur, ma sœur", Apres("Mon coeur, ma soeur", Sub() M4_CaractEvol.DATA_Rempl("Speciaux.dat")))
        Assert.Equal("Oui" & vbLf & "- Non", Apres("Oui" & vbLf & "-- Non", Sub() M4_CaractEvol.DATA_Rempl("Divers.dat")))
        Assert.Equal("Mme Dupont, OK, www.site.fr", Apres("Mme. Dupont, O.K., www. site. fr", Sub() M4_CaractEvol.DATA_RemplRegex("Sigles.dat")))
        Apres("x", Sub() M4_CaractEvol.DATA_Rempl("Absent.dat"))
        Assert.Contains("Impossible de trouver le fichier Absent.dat", Messages)
    End Sub

End Class
