Public Class OrthographeTests

    <Fact>
    Public Sub NetSpellSignaleLeMotInconnuRemplaceEtSArreteSurAnnuler()
        Demarrer()
        BdR.EcrireParametreDansRegistre("PC.OPTION.ORTHOG", "OUI")
        BdR.EcrireParametreDansRegistre("PC.ORTHOG.CB", "NetSpell")
        Dim Suggestions As New List(Of String)
        Geste = Sub()
                    If Not M0.Frm1.Replace.Enabled Then Return
                    If M0.Frm1.Word.Text = "tres" Then
                        Suggestions.AddRange(M0.Frm1.NetSpell_Corrections.Items.Cast(Of String)())
                        M0.Frm1.Word.Text = "très"
                        Appeler(M0.Frm1, "Replace_Click")
                    Else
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
    Public Sub WordRechargeLeFichierSauve()
        Demarrer()
        Srt("Texte sauvé.")
        M0.PathS = IO.Path.GetDirectoryName(Fichier)
        M0.NomFichier = "film.srt"
        M0.Frm1.RTB.Text = "Autre texte"
        M0.MonDrapeau = True
        M7_Orthogr.Word_Orthog(Fichier, True)
        Assert.Equal("Texte sauvé." & vbLf, M0.Frm1.RTB.Text)
        Assert.True(M0.MonDrapeau)
    End Sub

End Class
