''' <summary>
''' Options window where the user sets the input and output SRT folders, each either toggled on
''' ("OUI") with its path fields disabled and emptied, or toggled off ("NON") with a path typed or
''' picked through a folder dialog. Every change is written at once with EcrireParametreDansRegistre
''' under the keys ENTREE.TJ, TB.ENTREE, SORTIE.TJ and TB.SORTIE, and Load reads the same keys back
''' with LireParametreDansRegistre. The shared flags ACT_DossierIn and ACT_DossierOut hold each
''' toggle's state, and the mouse handlers check them so hover images do not replace an active
''' image. Closing clears ACT_OPTIONS, resets the OPTIONS button image on Frm1 and sets Frm2 to
''' Nothing.
''' </summary>
Public Class F2_Options

    ''' <summary>
    ''' Created fresh on each browse click and disposed right after the dialog returns, so no dialog
    ''' is kept between clicks.
    ''' </summary>
    Private FBD As FolderBrowserDialog

    Private Sub FERMER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FERMER.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Restores the defaults: input toggled off with "C:\" as its path and its controls enabled,
    ''' output toggled on with an empty path and its controls disabled. Both keys for each side are
    ''' written, so the next Load shows this same state.
    ''' </summary>
    Private Sub DEFAUT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DEFAUT.Click

        ACT_DossierIn = False
        ' Uses the resting image DossierIn1 rather than the hover image, because the pointer is
        ' over DEFAUT and not over ENTREE_TJ.
        MesImages(ENTREE_TJ, "DossierIn1.gif")

        EcrireParametreDansRegistre("ENTREE.TJ", "NON")

        Label1.Enabled = True
        TB_ENTREE.Enabled = True
        TB_ENTREE.Text = "C:\"
        ACT_FindDossierIn = False
        PARCOURIR_ENTREE.Enabled = True
        EcrireParametreDansRegistre("TB.ENTREE", TB_ENTREE.Text)

        ACT_DossierOut = True
        MesImages(SORTIE_TJ, "DossierOut3.gif")
        EcrireParametreDansRegistre("SORTIE.TJ", "OUI")

        Label2.Enabled = False
        TB_SORTIE.Enabled = False
        TB_SORTIE.Text = ""
        PARCOURIR_SORTIE.Enabled = False
        EcrireParametreDansRegistre("TB.SORTIE", TB_SORTIE.Text)

    End Sub

    ''' <summary>
    ''' Flips ACT_DossierIn and changes the label, textbox and browse button together. Turning it
    ''' off does not reload TB.ENTREE, so the textbox keeps whatever text it has until the user
    ''' browses.
    ''' </summary>
    Private Sub ENTREE_TJ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ENTREE_TJ.Click

        If ACT_DossierIn = True Then
            ACT_DossierIn = False
            ' Shows the hover image because the pointer is still on the button. MouseLeave later
            ' switches it to DossierIn1.
            MesImages(ENTREE_TJ, "DossierIn2.gif")

            Label1.Enabled = True
            TB_ENTREE.Enabled = True
            PARCOURIR_ENTREE.Enabled = True
            MesImages(PARCOURIR_ENTREE, "Dossier1.gif")

            EcrireParametreDansRegistre("ENTREE.TJ", "NON")
        Else
            ACT_DossierIn = True
            MesImages(ENTREE_TJ, "DossierIn3.gif")

            Label1.Enabled = False
            TB_ENTREE.Enabled = False
            TB_ENTREE.Text = ""
            PARCOURIR_ENTREE.Enabled = False
            MesImages(PARCOURIR_ENTREE, "Dossier4.gif")

            EcrireParametreDansRegistre("ENTREE.TJ", "OUI")
            ' Saves the emptied path together with "OUI" so the stored pair matches what is on
            ' screen.
            EcrireParametreDansRegistre("TB.ENTREE", TB_ENTREE.Text)
        End If

    End Sub

    ''' <summary>
    ''' ShowDialog blocks, so ACT_FindDossierIn and the Dossier3 image only last while the dialog is
    ''' open. If the user cancels, the textbox and the registry stay as they were.
    ''' </summary>
    Private Sub PARCOURIR_ENTREE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PARCOURIR_ENTREE.Click

        ACT_FindDossierIn = True
        MesImages(PARCOURIR_ENTREE, "Dossier3.gif")
        FBD = New FolderBrowserDialog
        FBD.Description = "Emplacement du dossier contenant les SRT d'entrée"
        FBD.ShowNewFolderButton = True
        Dim Res As DialogResult = FBD.ShowDialog()
        If Res = DialogResult.OK Then
            TB_ENTREE.Text = FBD.SelectedPath
            EcrireParametreDansRegistre("TB.ENTREE", FBD.SelectedPath)
        End If
        FBD.Dispose()
        ACT_FindDossierIn = False
        MesImages(PARCOURIR_ENTREE, "Dossier1.gif")

    End Sub

    ''' <summary>
    ''' Does the same for the output side as ENTREE_TJ_Click does for the input side, using
    ''' ACT_DossierOut and the SORTIE keys.
    ''' </summary>
    Private Sub SORTIE_TJ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SORTIE_TJ.Click

        If ACT_DossierOut = True Then
            ACT_DossierOut = False
            MesImages(SORTIE_TJ, "DossierOut2.gif")

            Label2.Enabled = True
            TB_SORTIE.Enabled = True
            PARCOURIR_SORTIE.Enabled = True
            MesImages(PARCOURIR_SORTIE, "Dossier1.gif")

            EcrireParametreDansRegistre("SORTIE.TJ", "NON")
        Else
            ACT_DossierOut = True
            MesImages(SORTIE_TJ, "DossierOut3.gif")

            Label2.Enabled = False
            TB_SORTIE.Enabled = False
            TB_SORTIE.Text = ""
            PARCOURIR_SORTIE.Enabled = False
            MesImages(PARCOURIR_SORTIE, "Dossier4.gif")

            EcrireParametreDansRegistre("SORTIE.TJ", "OUI")
            EcrireParametreDansRegistre("TB.SORTIE", TB_SORTIE.Text)
        End If

    End Sub

    ''' <summary>
    ''' Does the same as PARCOURIR_ENTREE_Click, but for the output path and ACT_FindDossierOut.
    ''' </summary>
    Private Sub PARCOURIR_SORTIE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PARCOURIR_SORTIE.Click

        ACT_FindDossierOut = True
        MesImages(PARCOURIR_SORTIE, "Dossier3.gif")
        FBD = New FolderBrowserDialog
        FBD.Description = "Emplacement du dossier pour les SRT de sortie"
        FBD.ShowNewFolderButton = True
        Dim Res As DialogResult = FBD.ShowDialog()
        If Res = DialogResult.OK Then
            TB_SORTIE.Text = FBD.SelectedPath
            EcrireParametreDansRegistre("TB.SORTIE", FBD.SelectedPath)
        End If
        FBD.Dispose()
        ACT_FindDossierOut = False
        MesImages(PARCOURIR_SORTIE, "Dossier1.gif")

    End Sub

    ''' <summary>
    ''' Any ENTREE.TJ or SORTIE.TJ value other than "OUI" counts as off. When the input is off, the
    ''' textbox is filled from TB.ENTREE. The output textbox is filled from TB.SORTIE in both
    ''' branches, and the output controls are reached through Frm2.
    ''' </summary>
    Private Sub F2_Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If LireParametreDansRegistre("ENTREE.TJ") = "OUI" Then
            ACT_DossierIn = True
            MesImages(ENTREE_TJ, "DossierIn3.gif")

            Label1.Enabled = False
            TB_ENTREE.Enabled = False
            TB_ENTREE.Text = ""
            PARCOURIR_ENTREE.Enabled = False
            MesImages(PARCOURIR_ENTREE, "Dossier4.gif")

        Else
            ACT_DossierIn = False
            MesImages(ENTREE_TJ, "DossierIn1.gif")

            Label1.Enabled = True
            TB_ENTREE.Enabled = True
            TB_ENTREE.Text = LireParametreDansRegistre("TB.ENTREE")
            PARCOURIR_ENTREE.Enabled = True
            MesImages(PARCOURIR_ENTREE, "Dossier1.gif")

        End If

        If LireParametreDansRegistre("SORTIE.TJ") = "OUI" Then
            ACT_DossierOut = True
            MesImages(SORTIE_TJ, "DossierOut3.gif")

            Frm2.Label2.Enabled = False
            Frm2.TB_SORTIE.Enabled = False
            Frm2.TB_SORTIE.Text = LireParametreDansRegistre("TB.SORTIE")
            Frm2.PARCOURIR_SORTIE.Enabled = False
            MesImages(PARCOURIR_SORTIE, "Dossier4.gif")

        Else
            ACT_DossierOut = False
            MesImages(SORTIE_TJ, "DossierOut1.gif")

            Frm2.Label2.Enabled = True
            Frm2.TB_SORTIE.Enabled = True
            Frm2.TB_SORTIE.Text = LireParametreDansRegistre("TB.SORTIE")
            Frm2.PARCOURIR_SORTIE.Enabled = True
            MesImages(PARCOURIR_SORTIE, "Dossier1.gif")

        End If

    End Sub

    ''' <summary>
    ''' The hover image is shown only while the toggle is off. When it is on, the active image
    ''' DossierIn3 stays in place.
    ''' </summary>
    Private Sub ENTREE_TJ_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ENTREE_TJ.MouseEnter

        If ACT_DossierIn = False Then MesImages(ENTREE_TJ, "DossierIn2.gif")

    End Sub

    Private Sub ENTREE_TJ_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ENTREE_TJ.MouseLeave

        If ACT_DossierIn = False Then MesImages(ENTREE_TJ, "DossierIn1.gif")

    End Sub

    Private Sub SORTIE_TJ_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SORTIE_TJ.MouseEnter

        If ACT_DossierOut = False Then MesImages(SORTIE_TJ, "DossierOut2.gif")

    End Sub

    Private Sub SORTIE_TJ_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SORTIE_TJ.MouseLeave

        If ACT_DossierOut = False Then MesImages(SORTIE_TJ, "DossierOut1.gif")

    End Sub

    ''' <summary>
    ''' FERMER and DEFAUT use the same image set: 1 for resting, 2 for hover and 3 for pressed.
    ''' </summary>
    Private Sub FERMER_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FERMER.MouseEnter

        MesImages(FERMER, "Retour2.gif")

    End Sub

    Private Sub FERMER_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FERMER.MouseLeave

        MesImages(FERMER, "Retour1.gif")

    End Sub

    Private Sub DEFAUT_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DEFAUT.MouseEnter

        MesImages(DEFAUT, "Defauts2.gif")

    End Sub

    Private Sub DEFAUT_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DEFAUT.MouseLeave

        MesImages(DEFAUT, "Defauts1.gif")

    End Sub


    ''' <summary>
    ''' Fires before Click and shows the pressed image whatever the state. The Click handler that
    ''' follows then sets the final image.
    ''' </summary>
    Private Sub ENTREE_TJ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ENTREE_TJ.MouseDown

        MesImages(ENTREE_TJ, "DossierIn3.gif")

    End Sub

    Private Sub SORTIE_TJ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SORTIE_TJ.MouseDown

        MesImages(SORTIE_TJ, "DossierOut3.gif")

    End Sub

    Private Sub DEFAUT_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DEFAUT.MouseDown

        MesImages(DEFAUT, "Defauts3.gif")

    End Sub
    Private Sub FERMER_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FERMER.MouseDown

        MesImages(FERMER, "Retour3.gif")

    End Sub

    ''' <summary>
    ''' Clears ACT_OPTIONS and puts back the resting image on Frm1's OPTIONS button, then sets the
    ''' shared Frm2 reference to Nothing.
    ''' </summary>
    Private Sub F2_Options_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        ACT_OPTIONS = False
        MesImages(Frm1.OPTIONS, "Options1.gif")
        Me.Close()
        Frm2 = Nothing

    End Sub

End Class
