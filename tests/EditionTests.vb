Imports System.Drawing
Imports System.Reflection

''' <summary>
''' Drives the editing side of the main form through its own handlers: opening, marking and saving
''' edits, Ctrl+M and Ctrl+S, undo and cancel, search and replace, button images and the closing
''' prompt. Each test starts with Demarrer. Aide's timer answers the open dialog with the file that
''' Srt wrote, and answers each message box with Reponse, keeping its text in Messages, which
''' several tests compare whole.
''' </summary>
Public Class EditionTests

    <Fact>
    Public Sub OuvrirSansTraiterChargeLeFichierTelQuel()
        Demarrer()
        ' Srt also sets Fichier, so the timer types this path into the open dialog and clicks
        ' Open.
        Dim Chemin As String = Srt("1", "00:00:01,000 --> 00:00:03,000", "Bonjour ,toi.")
        Appeler(M0.Frm1, "Ouvrir_Click")
        ' The file is loaded untouched: the wrong space in "Bonjour ,toi." stays, and so do the
        ' line feeds.
        Assert.Equal("1" & vbLf & "00:00:01,000 --> 00:00:03,000" & vbLf & "Bonjour ,toi." & vbLf, M0.Frm1.RTB.Text)
        ' Only film.srt is in the folder, so opening writes no backup copy, unlike PC_Click.
        Assert.Single(IO.Directory.GetFiles(IO.Path.GetDirectoryName(Chemin)))
        Assert.False(M0.Frm1.RTB.ReadOnly)
        Assert.True(M0.Frm1.RTBundo.Enabled)
        ' Search options left on and a declined save: the next file starts with none set, as saved.
        Appeler(M0.Frm1, "Casse_Click")
        Appeler(M0.Frm1, "Regexp_Click")
        M0.Frm1.RTB.Text = "Modifié"
        Reponse = DialogResult.No
        ' Srt gives a new folder and points Fichier at it, so the second open reads another file.
        Srt("Deuxième.")
        Appeler(M0.Frm1, "Ouvrir_Click")
        Assert.False(M0.ACT_Casse Or M0.ACT_Regexp)
        Assert.True(M0.Frm1.Mot.Enabled)
        ' Cancel goes back to the text as last loaded, which is now the second file's, not the
        ' edit.
        Appeler(M0.Frm1, "RTBannuler_Click")
        Assert.Equal("Deuxième." & vbLf, M0.Frm1.RTB.Text)
    End Sub

    <Fact>
    Public Sub LEditionMarqueLeTexteEtLaSauvegardeLEcrit()
        Demarrer()
        Dim Chemin As String = Srt("Salut, toi.")
        Appeler(M0.Frm1, "Ouvrir_Click")
        M0.Frm1.RTB.Text = "fin. alors! oui? non"
        Assert.StartsWith("** ", M0.Frm1.Infos.Text)
        Assert.True(M0.Frm1.SAUVER.Enabled)
        Dim CtrlM As New KeyEventArgs(Keys.Control Or Keys.M)
        ' Ctrl+M capitalises the word after each ".", "!" and "?" (alors, oui, non) but not the
        ' text's first word; SuppressKeyPress keeps the key from the box.
        Appeler(M0.Frm1, "F1_Start_KeyDown", CtrlM)
        Assert.True(CtrlM.SuppressKeyPress)
        Assert.Equal("fin. Alors! Oui? Non", M0.Frm1.RTB.Text)
        Appeler(M0.Frm1, "SAUVER_Click")
        Assert.Equal("fin. Alors! Oui? Non", IO.File.ReadAllText(Chemin))
        Assert.False(M0.Frm1.Infos.Text.StartsWith("** "))
        Assert.False(M0.Frm1.SAUVER.Enabled)
        M0.Frm1.RTB.Select(M0.Frm1.RTB.TextLength, 0)
        ' &H102 is WM_CHAR; sent to WndProc, the "!" arrives as a typed key, not as a set of Text.
        Dim Touche As Message = Message.Create(M0.Frm1.RTB.Handle, &H102, New IntPtr(AscW("!"c)), IntPtr.Zero)
        GetType(RichTextBox).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(M0.Frm1.RTB, {Touche})
        Assert.Equal("fin. Alors! Oui? Non!", M0.Frm1.RTB.Text)
        Assert.StartsWith("** ", M0.Frm1.Infos.Text)
        ' Undo takes back the typed "!", and with the saved text restored, the "** " mark goes
        ' too.
        Appeler(M0.Frm1, "RTBundo_Click")
        Assert.Equal("fin. Alors! Oui? Non", M0.Frm1.RTB.Text)
        Assert.False(M0.Frm1.Infos.Text.StartsWith("** "))
        M0.Frm1.RTB.Text = "Un été."
        Appeler(M0.Frm1, "F1_Start_KeyDown", New KeyEventArgs(Keys.Control Or Keys.S))
        Assert.Equal("Un été.", IO.File.ReadAllText(Chemin))
        M0.Frm1.RTB.Text = "Autre chose"
        Appeler(M0.Frm1, "RTBannuler_Click")
        Assert.Equal("Un été.", M0.Frm1.RTB.Text)
        Assert.False(M0.Frm1.Infos.Text.StartsWith("** "))
        Assert.False(M0.Frm1.SAUVER.Enabled)
    End Sub

    <Fact>
    Public Sub RechercherSuitLaCasseLeMotEntierEtLeSens()
        Demarrer()
        M0.Frm1.RTB.Text = "Le chat. Le Chat, la chatte, le chat."
        M0.Frm1.Find.Text = "chat"
        Appeler(M0.Frm1, "Casse_Click")
        Appeler(M0.Frm1, "Mot_Click")
        M0.Frm1.RTB.Select(5, 0)
        ' With case and whole word on, the search runs down from 5: "Chat" at 12 fails on case,
        ' "chatte" at 21 on whole word, so the result is 32.
        Appeler(M0.Frm1, "Rechercher_Click")
        Assert.Equal(32, M0.Frm1.RTB.SelectionStart)
        Appeler(M0.Frm1, "Haut_Click")
        Appeler(M0.Frm1, "Rechercher_Click")
        Assert.Equal(3, M0.Frm1.RTB.SelectionStart)
        Appeler(M0.Frm1, "Haut_Click")
        ' Haut_Click toggles, so this second click turns the search downward again before the
        ' regex run from 3 finds chatte at 21.
        Appeler(M0.Frm1, "Regexp_Click")
        M0.Frm1.Find.Text = "ch\w+e"
        Appeler(M0.Frm1, "Rechercher_Click")
        Assert.Equal("chatte", M0.Frm1.RTB.SelectedText)
        M0.Frm1.Find.Text = "(ch"
        Appeler(M0.Frm1, "Rechercher_Click")
        M0.Frm1.Find.Text = ""
        Appeler(M0.Frm1, "Rechercher_Click")
        Assert.Equal({"La Regex n'est pas valide.", "Le champ « Rechercher » est vide."}, Messages)
        ' Upward from a selected match: the one before it, even at the start of the text.
        Appeler(M0.Frm1, "Regexp_Click")
        Appeler(M0.Frm1, "Haut_Click")
        M0.Frm1.Find.Text = "chat"
        M0.Frm1.RTB.Text = "chat chat"
        M0.Frm1.RTB.Select(5, 4)
        Appeler(M0.Frm1, "Rechercher_Click")
        Assert.Equal(0, M0.Frm1.RTB.SelectionStart)
    End Sub

    <Fact>
    Public Sub RemplacerEtToutRemplacerComptentLeursRemplacements()
        Demarrer()
        M0.Frm1.RTB.Text = "un chat, deux chats, un Chat."
        M0.Frm1.Find.Text = "chat"
        M0.Frm1.ReplaceTxt.Text = "chien"
        M0.Frm1.RTB.Select(3, 4)
        ' With "chat" selected at 3, "chien" goes in its place and the next match is selected:
        ' "chat" in "chats" at 15, since whole word and case are off.
        Appeler(M0.Frm1, "Remplacer_Click")
        Assert.Equal("un chien, deux chats, un Chat.", M0.Frm1.RTB.Text)
        Assert.Equal(15, M0.Frm1.RTB.SelectionStart)
        Appeler(M0.Frm1, "RemplacerTt_Click")
        Assert.Equal("un chien, deux chiens, un chien.", M0.Frm1.RTB.Text)
        Appeler(M0.Frm1, "RTBundo_Click")
        Assert.Equal("un chien, deux chiens, un chien.", M0.Frm1.RTB.Text)
        Appeler(M0.Frm1, "Regexp_Click")
        M0.Frm1.Find.Text = "(\w+)ien"
        M0.Frm1.ReplaceTxt.Text = "$1at"
        ' With regex on, $1 keeps what comes before "ien", so each of the three "chien" becomes
        ' "chat", which gives the count 3.
        Appeler(M0.Frm1, "RemplacerTt_Click")
        Assert.Equal("un chat, deux chats, un chat.", M0.Frm1.RTB.Text)
        Appeler(M0.Frm1, "RTBundo_Click")
        Assert.Equal("un chat, deux chats, un chat.", M0.Frm1.RTB.Text)
        M0.Frm1.Find.Text = "(ch"
        Appeler(M0.Frm1, "Remplacer_Click")
        Appeler(M0.Frm1, "RemplacerTt_Click")
        Assert.Equal({"Nombre de remplacements effectués : 2", "Nombre de remplacements effectués : 3", "La Regex n'est pas valide.", "La Regex n'est pas valide."}, Messages)
        ' Regex mode is turned off again, since M0's flags are shared by every test of the run.
        Appeler(M0.Frm1, "Regexp_Click")
    End Sub

    <Fact>
    Public Sub MesImagesDonneLImageDeLEtatNomme()
        Demarrer()
        Dim Bouton As New PictureBox
        M0.MesImages(Bouton, "Coche3.gif")
        Dim Coche3 As Color = CType(Bouton.Image, Bitmap).GetPixel(0, 0)
        M0.MesImages(Bouton, "Coche1.gif")
        Assert.NotEqual(Coche3, CType(Bouton.Image, Bitmap).GetPixel(0, 0))
        ' Even for a missing file the box must end up holding a Bitmap, or the cast and GetPixel
        ' would throw.
        M0.MesImages(Bouton, "Absente.gif")
        Assert.NotEqual(Coche3, CType(Bouton.Image, Bitmap).GetPixel(0, 0))
    End Sub

    <Fact>
    Public Sub QuitterProposeDeSauverLeTexteModifie()
        Demarrer()
        Dim Chemin As String = Srt("Salut.")
        Appeler(M0.Frm1, "Ouvrir_Click")
        M0.Frm1.RTB.Text = "Au revoir."
        ' Yes answers the question asked on closing with a changed text, so the text is saved
        ' before the exit.
        Reponse = DialogResult.Yes
        Try
            Appeler(M0.Frm1, "F1_Start_Closed")
        Finally
            ' The handler ends with Application.Exit, which posts a quit message and disposes the form:
            ' the message is taken here and the next tests get a new form.
            Application.DoEvents()
            M0.Frm1 = New F1_Start
        End Try
        Assert.Equal({"Voulez-vous enregistrez les modifications manuelles au fichier avant de quitter ?"}, Messages)
        Assert.Equal("Au revoir.", IO.File.ReadAllText(Chemin))
    End Sub

End Class
