''' <summary>
''' Checks that the options windows store their choices through BdR and that those choices change
''' the cleaning runs and the main window's tooltips. Fenetre drives each window: it sets Geste to a
''' callback that waits until the window is visible, clears Geste, and then posts the test's actions
''' followed by a click on FERMER. Each test seeds settings with EcrireParametreDansRegistre, opens
''' a window with Fenetre, and reads the settings back after the window has closed.
''' </summary>
Public Class OptionsTests

    ''' <summary>
    ''' Opens an options window with its button on the main window, acts on it once it shows, then
    ''' closes it with its own Retour button.
    ''' </summary>
    Private Shared Sub Fenetre(ByVal Bouton As String, ByVal Forme As Func(Of Form), ByVal Actions As Action(Of Form))
        ' Geste fires repeatedly until the form is visible, so Forme is a function that is read
        ' again on each call, not a form fixed before the click.
        Geste = Sub()
                    Dim f As Form = Forme()
                    If f IsNot Nothing AndAlso f.Visible Then
                        ' Clearing Geste first makes the actions and the close run only once, even
                        ' if Geste is called again before the BeginInvoke callback runs.
                        Geste = Nothing
                        ' Run after the tick, so that the timer can answer a dialog that the actions open.
                        f.BeginInvoke(Sub()
                                          Actions(f)
                                          Appeler(f, "FERMER_Click")
                                      End Sub)
                    End If
                End Sub
        ' Geste has to be set before this click, because the window shows during the click.
        Appeler(M0.Frm1, Bouton)
    End Sub

    <Fact>
    Public Sub LesOptionsGeneralesChoisissentLesDossiersDeLOuverture()
        Demarrer()
        Dim Sortie As String = IO.Path.GetDirectoryName(Srt("autre"))
        Fichier = Nothing
        Fenetre("OPTIONS_Click", Function() M0.Frm2, Sub(f)
                                                        Appeler(f, "ENTREE_TJ_Click")
                                                        Appeler(f, "SORTIE_TJ_Click")
                                                        Appeler(f, "PARCOURIR_SORTIE_Click")
                                                    End Sub)
        ' Both checkboxes are toggled from their start state, so ENTREE.TJ reads OUI and SORTIE.TJ
        ' reads NON, and neither folder is stored yet.
        Assert.Equal({"OUI", "", "NON", ""}, {"ENTREE.TJ", "TB.ENTREE", "SORTIE.TJ", "TB.SORTIE"}.Select(AddressOf BdR.LireParametreDansRegistre))
        ' The output folder is written straight into the setting, so the run below has a known
        ' destination.
        BdR.EcrireParametreDansRegistre("TB.SORTIE", Sortie)
        Dim Chemin As String = Srt("1", "00:00:01,000 --> 00:00:03,000", "Salut.")
        Dim Source As String = IO.Path.GetDirectoryName(Chemin)
        ' In the cleaning run, the source keeps a renamed copy, "film (Avant DALRIRA 2.3).srt",
        ' beside its original folder. The cleaned film.srt goes to Sortie, and the source folder
        ' is stored as TB.ENTREE.
        Appeler(M0.Frm1, "PC_Click")
        Assert.False(IO.File.Exists(Chemin))
        Assert.True(IO.File.Exists(IO.Path.Combine(Source, "film (Avant DALRIRA 2.3).srt")))
        Assert.Contains("Salut.", IO.File.ReadAllText(IO.Path.Combine(Sortie, "film.srt")))
        Assert.Equal(Source, BdR.LireParametreDansRegistre("TB.ENTREE"))
        ' DEFAUT restores NON, C:\, OUI and an empty output folder, whatever the earlier toggles
        ' were.
        Fenetre("OPTIONS_Click", Function() M0.Frm2, Sub(f) Appeler(f, "DEFAUT_Click"))
        Assert.Equal({"NON", "C:\", "OUI", ""}, {"ENTREE.TJ", "TB.ENTREE", "SORTIE.TJ", "TB.SORTIE"}.Select(AddressOf BdR.LireParametreDansRegistre))
    End Sub

    <Fact>
    Public Sub LesOptionsPCSontSauveesAussitotEtUnCorrecteurInconnuCoupeLOrthographe()
        Demarrer()
        BdR.EcrireParametreDansRegistre("PC.OPTION.ORTHOG", "OUI")
        BdR.EcrireParametreDansRegistre("PC.ORTHOG.CB", "NetSpell")
        Fenetre("PC_OPTIONS_Click", Function() M0.Frm3, Sub(f)
                                                           Appeler(f, "OPTION_SPEC_Click")
                                                           ' The special-characters option is already NON while
                                                           ' the window is still open, so the change is saved
                                                           ' at the click and not when the window closes.
                                                           Assert.Equal("NON", BdR.LireParametreDansRegistre("PC.OPTION.SPEC"))
                                                           M0.Frm3.Nb23chiffres.Checked = True
                                                           M0.Frm3.ORTHOG_CB.Text = "Autre"
                                                       End Sub)
        Assert.Equal({"OUI", "NON", ""}, {"PC.OPTION.NB23", "PC.OPTION.ORTHOG", "PC.ORTHOG.CB"}.Select(AddressOf BdR.LireParametreDansRegistre))
        Dim Bulle As String = M0.Frm1.ToolTip1.GetToolTip(M0.Frm1.PC)
        Assert.Contains("Création des caractères spéciaux" & vbCrLf, Bulle)
        ' The spelling line ends the tooltip without any "(ACTIF" mark, because spelling is now
        ' off.
        Assert.EndsWith("Correction de l'orthographe", Bulle)
    End Sub

    <Fact>
    Public Sub LeModeleKissImposeSesReglagesALaPlatine()
        Demarrer()
        BdR.EcrireParametreDansRegistre("PLAT.MODELE", "Autre")
        BdR.EcrireParametreDansRegistre("PLAT.OPTION.BALISE", "NON")
        BdR.EcrireParametreDansRegistre("PLAT.OPTION.GUILL.FR", "OUI")
        Fenetre("PLATINE_OPTIONS_Click", Function() M0.Frm4, Sub(f)
                                                                Appeler(f, "OPTION_ORTHOG_Click")
                                                                M0.Frm4.ORTHOG_CB.Text = "MS Word"
                                                                ' Index 0 is the KiSS model, which forces BALISE to
                                                                ' OUI and GUILL.FR to NON. The spelling choices made
                                                                ' before this line are kept.
                                                                M0.Frm4.NomPlatine.SelectedIndex = 0
                                                            End Sub)
        Assert.Equal({"KiSS DP-1000 firmware 2.76", "OUI", "NON", "OUI", "MS Word"}, {"PLAT.MODELE", "PLAT.OPTION.BALISE", "PLAT.OPTION.GUILL.FR", "PLAT.OPTION.ORTHOG", "PLAT.ORTHOG.CB"}.Select(AddressOf BdR.LireParametreDansRegistre))
        Dim Bulle As String = M0.Frm1.ToolTip1.GetToolTip(M0.Frm1.PLATINE)
        Assert.Contains("Suppression des balises (ACTIF)", Bulle)
        Assert.Contains("Guillemets français, en chevron" & vbCrLf, Bulle)
        ' Active options are marked in the tooltip, and spelling also names its checker.
        Assert.EndsWith("Correction de l'orthographe (ACTIF : MS Word)", Bulle)
    End Sub

End Class
