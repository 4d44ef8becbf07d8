''' <summary>
''' Checks that loading the form again after settings change rebuilds the tooltips of the PC and
''' PLATINE buttons from those settings, sets the window title, and reads a setting never written as
''' "Inexistant".
''' </summary>
Public Class DemarrageTests

    <Fact>
    Public Sub LeChargementLitLesReglagesPourLesBullesDAide()
        Demarrer()
        BdR.EcrireParametreDansRegistre("PC.OPTION.MAJUSC", "OUI")
        BdR.EcrireParametreDansRegistre("PLAT.OPTION.ORTHOG", "OUI")
        BdR.EcrireParametreDansRegistre("PLAT.ORTHOG.CB", "MS Word")
        BdR.EcrireParametreDansRegistre("PC.ORTHOG.CB", "NetSpell")
        ' Load runs again here because Demarrer already loaded the form while PLAT.OPTION.ORTHOG
        ' was still NON.
        Appeler(M0.Frm1, "F1_Start_Load")
        Assert.Contains("Accentuation des majuscules (ACTIF)", M0.Frm1.ToolTip1.GetToolTip(M0.Frm1.PC))
        Assert.Contains("Correction de l'orthographe (ACTIF : MS Word)", M0.Frm1.ToolTip1.GetToolTip(M0.Frm1.PLATINE))
        Assert.Equal("SubRip after him 2.3 - Equipe Exemple", M0.Frm1.Text)
        Assert.Equal("Inexistant", BdR.LireParametreDansRegistre("JAMAIS.ECRIT"))
    End Sub

End Class
