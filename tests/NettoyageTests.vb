Public Class NettoyageTests

    <Fact>
    Public Sub LeNettoyagePCCorrigeEtSauveLeFichier()
        Demarrer()
        Dim Chemin As String = Srt("1", "00:00:01,000 --> 00:00:03,000", "Bonjour ,ca va ?<i>Etait</i> un coeur.")
        Appeler(M0.Frm1, "PC_Click")
        Dim Resultat As String = IO.File.ReadAllText(Chemin)
        Assert.Contains("Bonjour, ça va ? <i>Était</i> un cœur.", Resultat)
        Assert.True(IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(Chemin), "film (Avant DALRIRA 2.3).srt")))
        Assert.Contains("Nettoyage effectué !", M0.Frm1.Infos2.Text)
    End Sub

End Class
