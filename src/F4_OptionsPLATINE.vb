Option Explicit On 

''' <summary>
''' Options window for the living-room player. Each click writes its choice to the registry at once,
''' and closing the window rebuilds the main window's tooltip from what was saved.
''' </summary>
Public Class F4_OptionsPLATINE
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region " Nb23chiffres "

    Private Sub Nb23chiffres_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nb23chiffres.CheckedChanged

        ' Every change is saved immediately, including changes made by Load.
        Select Case Nb23chiffres.Checked
            Case True
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.NB23", "OUI")
            Case Else
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.NB23", "NON")
        End Select

    End Sub

#End Region

#Region " FERMER_Click "

    'Fermer la page des options

    Private Sub FERMER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FERMER.Click

        ' Closing runs F4_OptionsPLATINE_Closed, which checks the choices, rebuilds the tooltip
        ' and saves the model.
        Me.Close()

    End Sub

#End Region

#Region " OPTION DES NOMBRES "

    Private Sub OPTION_NB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_NB.Click
        'On passe a passif
        If ACT_PLAT_Nb = True Then
            ACT_PLAT_Nb = False
            ' Image 2 is the hover picture. The pointer is still over the button after the click,
            ' and MouseLeave later puts back image 1.
            MesImages(OPTION_NB, "Nombres2.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.NB", "NON")
            ' "All numbers" only applies while the number option is on.
            Nb23chiffres.Enabled = False

        Else 'On passe a actif
            ACT_PLAT_Nb = True
            MesImages(OPTION_NB, "Nombres3.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.NB", "OUI")
            Nb23chiffres.Enabled = True

        End If

    End Sub

#End Region

#Region " OPTION ORTHOGRAPHIQUE "

    Private Sub OPTION_ORTHOG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_ORTHOG.Click
        'On passe a passif'
        If ACT_PLAT_Orthog = True Then
            ACT_PLAT_Orthog = False
            MesImages(OPTION_ORTHOG, "Orthographe2.gif")

            'DESACTIVATION DU MENU DEROULANT ORTHOGRAPHE
            ORTHOG_CB.Enabled = False
            ' An empty checker name makes Closed write NON again and save an empty PLAT.ORTHOG.CB.
            ORTHOG_CB.Text = ""

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.ORTHOG", "NON")


        Else 'On passe a actif

            ACT_PLAT_Orthog = True
            MesImages(OPTION_ORTHOG, "Orthographe3.gif")


            'ACTIVATION DU MENU DEROULANT ORTHOGRAPHE
            ORTHOG_CB.Enabled = True
            ' A default checker name is needed. With an empty name, Closed would turn the option
            ' back off.
            ORTHOG_CB.Text = "NetSpell"

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.ORTHOG", "OUI")

        End If


    End Sub

#End Region

#Region " ChangementPLATINE "

    Private Sub NomPlatine_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NomPlatine.SelectedIndexChanged

        ' The flag is set only at the end of Load. Load sets NomPlatine.Text, which can raise this
        ' event, so without the guard the saved options would be overwritten with model defaults
        ' each time the window opens.
        If ACT_PLATINE_DEBUG = False Then Exit Sub

        Select Case NomPlatine.Text

            ' This model forces tag removal on and turns French quotes, capital accents and
            ' special characters off. It writes those values and greys the buttons, and it does so
            ' whatever was stored before.
            Case "KiSS DP-1000 firmware 2.76"
                OPTION_BALISES.Enabled = False
                MesImages(OPTION_BALISES, "Balises4.gif")

                'On grise et on inscrit a OUI dans la BdRegistre car fonction SUPPRESSION DES BALISES obligatoire
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.BALISE", "OUI")

                OPTION_GUILL_FR.Enabled = False
                MesImages(OPTION_GUILL_FR, "Guillemets4.gif")

                'On grise et on inscrit à NON dans la BdR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.GUILL.FR", "NON")

                OPTION_MAJUSC.Enabled = False
                MesImages(OPTION_MAJUSC, "Majuscules4.gif")

                'On grise et on inscrit a NON dans la BDR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.MAJUSC", "NON")

                OPTION_SPEC.Enabled = False
                MesImages(OPTION_SPEC, "Speciaux4.gif")

                'On grise et on inscrit a NON dans la BDR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.SPEC", "NON")

            ' Switching to "Autre" resets all four options to NON instead of restoring earlier
            ' choices, flags included. Load only restores stored values when the model is already
            ' "Autre".
            Case "Autre"
                ACT_PLAT_BALISES = False
                ACT_PLAT_Guill = False
                ACT_PLAT_Maj = False
                ACT_PLAT_Spec = False
                OPTION_BALISES.Enabled = True
                MesImages(OPTION_BALISES, "Balises1.gif")

                'On active et on inscrit a NON dans la BdRegistre
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.BALISE", "NON")


                OPTION_GUILL_FR.Enabled = True
                MesImages(OPTION_GUILL_FR, "Guillemets1.gif")

                'On active et on inscrit à NON dans la BdR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.GUILL.FR", "NON")

                OPTION_MAJUSC.Enabled = True
                MesImages(OPTION_MAJUSC, "Majuscules1.gif")

                'On active et on inscrit a NON dans la BDR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.MAJUSC", "NON")

                OPTION_SPEC.Enabled = True
                MesImages(OPTION_SPEC, "Speciaux1.gif")

                'On active et on inscrit a NON dans la BDR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.SPEC", "NON")

        End Select

    End Sub

#End Region

#Region " OPTION CARTERES SPECIAUX "

    Private Sub OPTION_SPEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_SPEC.Click

        'On passe a passif
        If ACT_PLAT_Spec = True Then
            ACT_PLAT_Spec = False
            MesImages(OPTION_SPEC, "Speciaux2.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.SPEC", "NON")


        Else 'On passe a actif
            ACT_PLAT_Spec = True
            MesImages(OPTION_SPEC, "Speciaux3.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.SPEC", "OUI")

        End If

    End Sub
#End Region

#Region " OPTIONS ACCENTUATION DES MAJUSCULES "

    Private Sub OPTION_MAJUSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_MAJUSC.Click

        'On passe a passif
        If ACT_PLAT_Maj = True Then
            ACT_PLAT_Maj = False
            MesImages(OPTION_MAJUSC, "Majuscules2.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.MAJUSC", "NON")


        Else 'On passe a actif
            ACT_PLAT_Maj = True
            MesImages(OPTION_MAJUSC, "Majuscules3.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.MAJUSC", "OUI")

        End If

    End Sub
#End Region

#Region " OPTION GUILLEMETS FRANCAIS "

    Private Sub OPTION_GUILL_FR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_GUILL_FR.Click
        'On passe a passif
        If ACT_PLAT_Guill = True Then
            ACT_PLAT_Guill = False
            MesImages(OPTION_GUILL_FR, "Guillemets2.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.GUILL.FR", "NON")


        Else 'On passe a actif
            ACT_PLAT_Guill = True
            MesImages(OPTION_GUILL_FR, "Guillemets3.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.GUILL.FR", "OUI")

        End If

    End Sub
#End Region

#Region " OPTION BALISES "

    Private Sub OPTION_BALISES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_BALISES.Click

        'On passe a passif
        If ACT_PLAT_BALISES = True Then
            ACT_PLAT_BALISES = False
            MesImages(OPTION_BALISES, "Balises2.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.BALISE", "NON")


        Else 'On passe a actif
            ACT_PLAT_BALISES = True
            MesImages(OPTION_BALISES, "Balises3.gif")

            'ECRITURE DANS LA BD REGISTRE
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.BALISE", "OUI")

        End If

    End Sub
#End Region

#Region " F4_OptionsPLATINE_Load "

    Private Sub F4_OptionsPLATINE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Affichage des pictogrammes
        MesImages(FERMER, "Retour1.gif")

        'Lecture de la platine utilisee
        NomPlatine.Text = BdR.LireParametreDansRegistre("PLAT.MODELE")

        ' A stored model other than these two names matches neither case. The four buttons then
        ' keep their designer state, and nothing is written for them until Closed turns the model
        ' into the KiSS one.
        Select Case NomPlatine.Text
            Case "KiSS DP-1000 firmware 2.76"

                OPTION_BALISES.Enabled = False
                MesImages(OPTION_BALISES, "Balises4.gif")

                'On grise et on inscrit a OUI dans la BdRegistre car fonction SUPPRESSION DES BALISES obligatoire
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.BALISE", "OUI")

                OPTION_GUILL_FR.Enabled = False
                MesImages(OPTION_GUILL_FR, "Guillemets4.gif")

                'On grise et on inscrit à NON dans la BdR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.GUILL.FR", "NON")

                OPTION_MAJUSC.Enabled = False
                MesImages(OPTION_MAJUSC, "Majuscules4.gif")

                'On grise et on inscrit a NON dans la BDR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.MAJUSC", "NON")

                OPTION_SPEC.Enabled = False
                MesImages(OPTION_SPEC, "Speciaux4.gif")

                'On grise et on inscrit a NON dans la BDR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.SPEC", "NON")


            Case "Autre"
                'Affichage des pictogrammes'

                'OPTION BALISES
                If BdR.LireParametreDansRegistre("PLAT.OPTION.BALISE") = "OUI" Then
                    ACT_PLAT_BALISES = True
                    MesImages(OPTION_BALISES, "Balises3.gif")

                Else
                    ACT_PLAT_BALISES = False
                    MesImages(OPTION_BALISES, "Balises1.gif")

                End If

                'OPTION GUILLEMETS FRANCAIS
                If BdR.LireParametreDansRegistre("PLAT.OPTION.GUILL.FR") = "OUI" Then
                    ACT_PLAT_Guill = True
                    MesImages(OPTION_GUILL_FR, "Guillemets3.gif")

                Else
                    ACT_PLAT_Guill = False
                    MesImages(OPTION_GUILL_FR, "Guillemets1.gif")

                End If


                'OPTION ACCENTUATION DES MAJUSCULES
                If BdR.LireParametreDansRegistre("PLAT.OPTION.MAJUSC") = "OUI" Then
                    ACT_PLAT_Maj = True
                    MesImages(OPTION_MAJUSC, "Majuscules3.gif")

                Else
                    ACT_PLAT_Maj = False
                    MesImages(OPTION_MAJUSC, "Majuscules1.gif")

                End If

                'OPTION CREER LES CARACTERES SPECIAUX
                If BdR.LireParametreDansRegistre("PLAT.OPTION.SPEC") = "OUI" Then
                    ACT_PLAT_Spec = True
                    MesImages(OPTION_SPEC, "Speciaux3.gif")

                Else
                    ACT_PLAT_Spec = False
                    MesImages(OPTION_SPEC, "Speciaux1.gif")

                End If

        End Select

        'OPTION NOMBRES
        If BdR.LireParametreDansRegistre("PLAT.OPTION.NB") = "OUI" Then
            ACT_PLAT_Nb = True
            MesImages(OPTION_NB, "Nombres3.gif")
            Nb23chiffres.Enabled = True

        Else
            ACT_PLAT_Nb = False
            MesImages(OPTION_NB, "Nombres1.gif")
            ' The sub-option is greyed while the number option is off, but its stored value is
            ' kept. It comes back unchanged when numbers are turned on again.
            Nb23chiffres.Enabled = False
        End If

        'Reglage de l'option Corriger tous les nombres
        If BdR.LireParametreDansRegistre("PLAT.OPTION.NB23") = "OUI" Then
            ' Setting Checked raises CheckedChanged when the value differs, which writes the same
            ' value back to the registry.
            Nb23chiffres.Checked = True
        Else
            Nb23chiffres.Checked = False
        End If

        'OPTION ORTHOGRAPHIQUE
        If BdR.LireParametreDansRegistre("PLAT.OPTION.ORTHOG") = "OUI" Then
            ACT_PLAT_Orthog = True
            MesImages(OPTION_ORTHOG, "Orthographe3.gif")
            ' The stored checker name is shown as is. If it is neither "NetSpell" nor "MS Word",
            ' Closed switches the spelling option off.
            ORTHOG_CB.Text = BdR.LireParametreDansRegistre("PLAT.ORTHOG.CB")
            ORTHOG_CB.Enabled = True

        Else
            ACT_PLAT_Orthog = False
            MesImages(OPTION_ORTHOG, "Orthographe1.gif")
            ORTHOG_CB.Text = ""
            ORTHOG_CB.Enabled = False

        End If

        ' From here on, model changes made by the user apply the forced defaults.
        ACT_PLATINE_DEBUG = True

    End Sub
#End Region

#Region "OPTION_GUILL_FR_MouseEnter"

    ''' <summary>
    ''' The hover image only appears while the option is off. An active option keeps image 3.
    ''' </summary>
    Private Sub OPTION_GUILL_FR_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_GUILL_FR.MouseEnter
        If ACT_PLAT_Guill = False Then MesImages(OPTION_GUILL_FR, "Guillemets2.gif")

    End Sub
#End Region

#Region "OPTION_GUILL_FR_MouseLeave"
    Private Sub OPTION_GUILL_FR_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_GUILL_FR.MouseLeave
        If ACT_PLAT_Guill = False Then MesImages(OPTION_GUILL_FR, "Guillemets1.gif")
    End Sub
#End Region

#Region "OPTION_ORTHOG_MouseEnter"
    Private Sub OPTION_ORTHOG_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_ORTHOG.MouseEnter
        If ACT_PLAT_Orthog = False Then MesImages(OPTION_ORTHOG, "Orthographe2.gif")
    End Sub
#End Region

#Region "OPTION_ORTHOG_MouseLeave"

    Private Sub OPTION_ORTHOG_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_ORTHOG.MouseLeave
        If ACT_PLAT_Orthog = False Then MesImages(OPTION_ORTHOG, "Orthographe1.gif")
    End Sub
#End Region

#Region "OPTION_NB_MouseEnter"
    Private Sub OPTION_NB_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_NB.MouseEnter
        If ACT_PLAT_Nb = False Then MesImages(OPTION_NB, "Nombres2.gif")
    End Sub
#End Region

#Region "OPTION_NB_MouseLeave"

    Private Sub OPTION_NB_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_NB.MouseLeave
        If ACT_PLAT_Nb = False Then MesImages(OPTION_NB, "Nombres1.gif")
    End Sub
#End Region

#Region "OPTION_SPEC_MouseEnter"

    Private Sub OPTION_SPEC_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_SPEC.MouseEnter
        If ACT_PLAT_Spec = False Then MesImages(OPTION_SPEC, "Speciaux2.gif")
    End Sub
#End Region

#Region "OPTION_SPEC_MouseLeave"

    Private Sub OPTION_SPEC_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_SPEC.MouseLeave
        If ACT_PLAT_Spec = False Then MesImages(OPTION_SPEC, "Speciaux1.gif")
    End Sub
#End Region

#Region "OPTION_MAJUSC_MouseEnter"
    Private Sub OPTION_MAJUSC_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_MAJUSC.MouseEnter
        If ACT_PLAT_Maj = False Then MesImages(OPTION_MAJUSC, "Majuscules2.gif")
    End Sub
#End Region

#Region "OPTION_MAJUSC_MouseLeave"
    Private Sub OPTION_MAJUSC_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_MAJUSC.MouseLeave
        If ACT_PLAT_Maj = False Then MesImages(OPTION_MAJUSC, "Majuscules1.gif")
    End Sub
#End Region

#Region "FERMER_MouseEnter"
    Private Sub FERMER_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FERMER.MouseEnter
        MesImages(FERMER, "Retour2.gif")
    End Sub
#End Region

#Region "FERMER_MouseLeave"
    Private Sub FERMER_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FERMER.MouseLeave
        MesImages(FERMER, "Retour1.gif")
    End Sub
#End Region

#Region "OPTION_BALISES_MouseEnter"

    Private Sub OPTION_BALISES_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_BALISES.MouseEnter
        If ACT_PLAT_BALISES = False Then MesImages(OPTION_BALISES, "Balises2.gif")
    End Sub
#End Region

#Region "OPTION_BALISES_MouseLeave"

    Private Sub OPTION_BALISES_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_BALISES.MouseLeave
        If ACT_PLAT_BALISES = False Then MesImages(OPTION_BALISES, "Balises1.gif")
    End Sub
#End Region

#Region "OPTION_BALISES_MouseDown"

    ''' <summary>
    ''' Image 3 is shown as soon as the button is pressed. The Click handler then sets the final
    ''' image for the new state.
    ''' </summary>
    Private Sub OPTION_BALISES_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_BALISES.MouseDown
        MesImages(OPTION_BALISES, "Balises3.gif")

    End Sub
#End Region

#Region "OPTION_GUILL_FR_MouseDown"

    Private Sub OPTION_GUILL_FR_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_GUILL_FR.MouseDown
        MesImages(OPTION_GUILL_FR, "Guillemets3.gif")

    End Sub
#End Region

#Region "OPTION_MAJUSC_MouseDown"

    Private Sub OPTION_MAJUSC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_MAJUSC.MouseDown
        MesImages(OPTION_MAJUSC, "Majuscules3.gif")

    End Sub
#End Region

#Region "OPTION_SPEC_MouseDown"

    Private Sub OPTION_SPEC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_SPEC.MouseDown
        MesImages(OPTION_SPEC, "Speciaux3.gif")

    End Sub
#End Region

#Region "OPTION_NB_MouseDown"

    Private Sub OPTION_NB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_NB.MouseDown
        MesImages(OPTION_NB, "Nombres3.gif")
    End Sub
#End Region

#Region "OPTION_ORTHOG_MouseDown"

    Private Sub OPTION_ORTHOG_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_ORTHOG.MouseDown
        MesImages(OPTION_ORTHOG, "Orthographe3.gif")
    End Sub
#End Region

#Region "FERMER_MouseDown"
    Private Sub FERMER_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FERMER.MouseDown
        MesImages(FERMER, "Retour3.gif")

    End Sub

#End Region

#Region " F4_OptionsPLATINE_Closed"

    Private Sub F4_OptionsPLATINE_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim OptBalises As String 'OPTION BALISES
        Dim OptGuill As String 'OPTION GUILLEMETS
        Dim OptMaj As String 'OPTION MAJUSCULES
        Dim OptNb As String 'OPTION NOMBRES
        Dim OptOrthog As String 'OPTION ORTHOGRAPHE
        Dim OptSpec As String 'OPTION CARACTERES SPECIAUX

        'Si un correcteur est choisi, on le garde
        Select Case ORTHOG_CB.Text
            Case "MS Word"

            Case "NetSpell"

            Case Else

                'SI pas d'orthog
                'ECRITURE DANS LA BD REGISTRE
                ORTHOG_CB.Text = ""
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.ORTHOG", "NON")


        End Select
        'Enregistrement pour la orthographe
        BdR.EcrireParametreDansRegistre("PLAT.ORTHOG.CB", ORTHOG_CB.Text)

        'on garde en memoire si rien n'a été choisi
        Select Case NomPlatine.Text
            ' An empty or unknown model is replaced here by the KiSS model, with its forced option
            ' values. This runs before the tooltip and before PLAT.MODELE is written, so both use
            ' the replaced name.
            Case "KiSS DP-1000 firmware 2.76"

            Case "Autre"

            Case Else
                'ECRITURE DANS LA BD REGISTRE
                NomPlatine.Text = "KiSS DP-1000 firmware 2.76"
                OPTION_BALISES.Enabled = False
                MesImages(OPTION_BALISES, "Balises4.gif")

                'On grise et on inscrit a OUI dans la BdRegistre car fonction SUPPRESSION DES BALISES obligatoire
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.BALISE", "OUI")

                OPTION_GUILL_FR.Enabled = False
                MesImages(OPTION_GUILL_FR, "Guillemets4.gif")

                'On grise et on inscrit à NON dans la BdR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.GUILL.FR", "NON")

                OPTION_MAJUSC.Enabled = False
                MesImages(OPTION_MAJUSC, "Majuscules4.gif")

                'On grise et on inscrit a NON dans la BDR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.MAJUSC", "NON")

                OPTION_SPEC.Enabled = False
                MesImages(OPTION_SPEC, "Speciaux4.gif")

                'On grise et on inscrit a NON dans la BDR
                BdR.EcrireParametreDansRegistre("PLAT.OPTION.SPEC", "NON")

        End Select

        'REMPLISSAGE DU TOOLTIP
        'On lit la BDRegistre
        'OPTION MAJUSCULES
        If BdR.LireParametreDansRegistre("PLAT.OPTION.MAJUSC") = "OUI" Then
            OptMaj = "     - Accentuation des majuscules (ACTIF)" & vbCrLf
        Else
            OptMaj = "     - Accentuation des majuscules" & vbCrLf
        End If

        'OPTION CARACTERES SPECIAUX
        If BdR.LireParametreDansRegistre("PLAT.OPTION.SPEC") = "OUI" Then
            OptSpec = "     - Création des caractères spéciaux (ACTIF)" & vbCrLf
        Else
            OptSpec = "     - Création des caractères spéciaux" & vbCrLf
        End If

        'OPTION GUILLEMETS
        If BdR.LireParametreDansRegistre("PLAT.OPTION.GUILL.FR") = "OUI" Then
            OptGuill = "     - Guillemets français, en chevron (ACTIF)" & vbCrLf
        Else
            OptGuill = "     - Guillemets français, en chevron" & vbCrLf
        End If

        'OPTION NOMBRES
        If BdR.LireParametreDansRegistre("PLAT.OPTION.NB") = "OUI" Then
            OptNb = "     - Espaces dans les nombres (ACTIF)" & vbCrLf
        Else
            OptNb = "     - Espaces dans les nombres" & vbCrLf
        End If

        'OPTION ORTHOGRAPHE
        If BdR.LireParametreDansRegistre("PLAT.OPTION.ORTHOG") = "OUI" Then
            ' This is the last line of the tooltip, so unlike the other option lines it has no
            ' trailing line break.
            OptOrthog = "     - Correction de l'orthographe (ACTIF : " & BdR.LireParametreDansRegistre("PLAT.ORTHOG.CB") & ")"
        Else
            OptOrthog = "     - Correction de l'orthographe"
        End If

        'OPTION BALISES
        If BdR.LireParametreDansRegistre("PLAT.OPTION.BALISE") = "OUI" Then
            ' The option lines are joined as tags, quotes, capitals, special characters, numbers,
            ' spelling. That order differs from the order in which the variables are filled here.
            OptBalises = "     - Suppression des balises (ACTIF)" & vbCrLf
        Else
            OptBalises = "     - Suppression des balises" & vbCrLf
        End If

        'ECRITURE DU TOOLTIP
        Frm1.ToolTip1.SetToolTip(Frm1.PLATINE, "Corrections pour PLATINES DE SALON :" & vbCrLf & _
                    " - Espaces dans le texte" & vbCrLf & _
                    " - Correction des balises" & vbCrLf & _
                    " - Fautes diverses..." & vbCrLf & _
                    " - Correction I vs L (automatique)" & vbCrLf & _
                    " - Guillemets droits" & vbCrLf & _
                    " - Suppression des caractères non pris en charge " & vbCrLf & _
                    "         par la platine " & Chr(171) & " " & NomPlatine.Text & " " & Chr(187) & vbCrLf & vbCrLf & _
                    "OPTIONS :" & vbCrLf & _
                OptBalises & OptGuill & OptMaj & OptSpec & OptNb & OptOrthog)

        'ECRITURE DU MODELE DE PLATINE
        BdR.EcrireParametreDansRegistre("PLAT.MODELE", NomPlatine.Text)

        ' Resetting the debug flag means the next Load again runs without applying model defaults
        ' while it restores values.
        ACT_PLATINE_OPTIONS = False
        ACT_PLATINE_DEBUG = False

        ' Restores the normal picture of the options button in the main window.
        MesImages(Frm1.PLATINE_OPTIONS, "Preferences1.gif")

        Me.Close()
        Frm4 = Nothing
    End Sub

#End Region

End Class
