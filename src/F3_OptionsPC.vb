' Lets the user switch five PC correction options on and off, and restores and saves them across
' sessions. Each option button flips a shared flag in M0, swaps its image and writes "OUI" or
' "NON" to the registry through BdR; Load rebuilds the flags and images from those registry
' values. The image suffix carries the state: 1 is off and idle, 2 is off under the mouse, and 3
' is on or pressed. When the form closes, the spelling-engine choice is validated and stored, and
' the tooltip of the PC control on Frm1 is rebuilt from the registry.
Option Strict Off

Public Class F3_OptionsPC

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

#Region " Manipulation des boutons "

    Private Sub FERMER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FERMER.Click
        '------> Fermeture de la fenêtre
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each option button follows the same pattern. When the option goes off, the image is set to
    ''' the hover version (2) rather than the idle one (1) because the mouse is still over the
    ''' button; MouseLeave then brings it back to 1. When the option goes on, image 3 matches what
    ''' MouseDown has already shown.
    ''' </summary>
    Private Sub OPTION_GUILL_FR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_GUILL_FR.Click
        '------> Guillemets français (ou pas)
        If M0.ACT_PC_Guill = True Then
            M0.ACT_PC_Guill = False
            M0.MesImages(OPTION_GUILL_FR, "Guillemets2.gif")
            BdR.EcrireParametreDansRegistre("PC.OPTION.GUILL.FR", "NON")
        Else
            M0.ACT_PC_Guill = True
            M0.MesImages(OPTION_GUILL_FR, "Guillemets3.gif")
            BdR.EcrireParametreDansRegistre("PC.OPTION.GUILL.FR", "OUI")
        End If
    End Sub

    Private Sub OPTION_MAJUSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_MAJUSC.Click
        '------> Accentuation auto des majuscules (ou pas)
        If M0.ACT_PC_Maj = True Then
            M0.ACT_PC_Maj = False
            M0.MesImages(OPTION_MAJUSC, "Majuscules2.gif")
            BdR.EcrireParametreDansRegistre("PC.OPTION.MAJUSC", "NON")
        Else
            M0.ACT_PC_Maj = True
            M0.MesImages(OPTION_MAJUSC, "Majuscules3.gif")
            BdR.EcrireParametreDansRegistre("PC.OPTION.MAJUSC", "OUI")
        End If
    End Sub

    Private Sub OPTION_SPEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_SPEC.Click
        '------> Création des caractères spéciaux (ou pas)
        If M0.ACT_PC_Spec = True Then
            M0.ACT_PC_Spec = False
            M0.MesImages(OPTION_SPEC, "Speciaux2.gif")
            BdR.EcrireParametreDansRegistre("PC.OPTION.SPEC", "NON")
        Else
            M0.ACT_PC_Spec = True
            M0.MesImages(OPTION_SPEC, "Speciaux3.gif")
            BdR.EcrireParametreDansRegistre("PC.OPTION.SPEC", "OUI")
        End If
    End Sub

    ''' <summary>
    ''' The two- and three-digit sub-option can only be changed while number correction is on. Its
    ''' stored "PC.OPTION.NB23" value is kept when the box is disabled, so switching numbers back on
    ''' brings back the earlier choice.
    ''' </summary>
    Private Sub OPTION_NB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_NB.Click
        '------> Correction des nombres (ou pas)
        If M0.ACT_PC_Nb = True Then
            M0.ACT_PC_Nb = False
            M0.MesImages(OPTION_NB, "Nombres2.gif")
            BdR.EcrireParametreDansRegistre("PC.OPTION.NB", "NON")
            Nb23chiffres.Enabled = False
        Else
            M0.ACT_PC_Nb = True
            M0.MesImages(OPTION_NB, "Nombres3.gif")
            BdR.EcrireParametreDansRegistre("PC.OPTION.NB", "OUI")
            Nb23chiffres.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Switching spelling correction on always selects "NetSpell" as the engine, even if "MS Word"
    ''' was stored before. Switching it off empties the box, and the Closed handler then records the
    ''' empty engine.
    ''' </summary>
    Private Sub OPTION_ORTHOG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPTION_ORTHOG.Click
        '------> Correction de l'orthographe (ou pas)
        If M0.ACT_PC_Orthog = True Then
            M0.ACT_PC_Orthog = False
            M0.MesImages(OPTION_ORTHOG, "Orthographe2.gif")
            ORTHOG_CB.Enabled = False
            ORTHOG_CB.Text = ""
            BdR.EcrireParametreDansRegistre("PC.OPTION.ORTHOG", "NON")
        Else
            M0.ACT_PC_Orthog = True
            M0.MesImages(OPTION_ORTHOG, "Orthographe3.gif")
            ORTHOG_CB.Enabled = True
            ORTHOG_CB.Text = "NetSpell"
            BdR.EcrireParametreDansRegistre("PC.OPTION.ORTHOG", "OUI")
        End If
    End Sub

#End Region

#Region " Chargement de la feuille "

    ''' <summary>
    ''' Only the exact value "OUI" counts as enabled. A missing or different registry value falls
    ''' into the Else branch, so the option loads as off and shows the idle image 1.
    ''' </summary>
    Private Sub F3_OptionsPC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '------> Affichage avec les options déjà sélectionnées
        M0.MesImages(FERMER, "Retour1.gif")

        If BdR.LireParametreDansRegistre("PC.OPTION.GUILL.FR") = "OUI" Then
            M0.ACT_PC_Guill = True
            M0.MesImages(OPTION_GUILL_FR, "Guillemets3.gif")
        Else
            M0.ACT_PC_Guill = False
            M0.MesImages(OPTION_GUILL_FR, "Guillemets1.gif")
        End If

        If BdR.LireParametreDansRegistre("PC.OPTION.MAJUSC") = "OUI" Then
            M0.ACT_PC_Maj = True
            M0.MesImages(OPTION_MAJUSC, "Majuscules3.gif")
        Else
            M0.ACT_PC_Maj = False
            M0.MesImages(OPTION_MAJUSC, "Majuscules1.gif")
        End If

        If BdR.LireParametreDansRegistre("PC.OPTION.SPEC") = "OUI" Then
            M0.ACT_PC_Spec = True
            M0.MesImages(OPTION_SPEC, "Speciaux3.gif")
        Else
            M0.ACT_PC_Spec = False
            M0.MesImages(OPTION_SPEC, "Speciaux1.gif")
        End If

        If BdR.LireParametreDansRegistre("PC.OPTION.NB") = "OUI" Then
            M0.ACT_PC_Nb = True
            M0.MesImages(OPTION_NB, "Nombres3.gif")
            Nb23chiffres.Enabled = True
        Else
            M0.ACT_PC_Nb = False
            M0.MesImages(OPTION_NB, "Nombres1.gif")
            Nb23chiffres.Enabled = False
        End If

        ' Setting Checked here can raise CheckedChanged, which writes the same value back to the
        ' registry. This has no effect on what is stored.
        If BdR.LireParametreDansRegistre("PC.OPTION.NB23") = "OUI" Then
            Nb23chiffres.Checked = True
        Else
            Nb23chiffres.Checked = False
        End If

        ' These lines reach the combo box through M0.Frm3 rather than Me, so M0.Frm3 must already
        ' refer to this form when Load runs. The engine name is restored exactly as it was stored
        ' under "PC.ORTHOG.CB".
        If BdR.LireParametreDansRegistre("PC.OPTION.ORTHOG") = "OUI" Then
            M0.ACT_PC_Orthog = True
            M0.MesImages(OPTION_ORTHOG, "Orthographe3.gif")
            M0.Frm3.ORTHOG_CB.Enabled = True
            M0.Frm3.ORTHOG_CB.Text = BdR.LireParametreDansRegistre("PC.ORTHOG.CB")

        Else
            M0.ACT_PC_Orthog = False
            M0.MesImages(OPTION_ORTHOG, "Orthographe1.gif")
            M0.Frm3.ORTHOG_CB.Enabled = False
            M0.Frm3.ORTHOG_CB.Text = Nothing
        End If
    End Sub

#End Region

#Region " Gestion Souris et icônes "

    ''' <summary>
    ''' The hover handlers change the image only while the option is off, so an active option keeps
    ''' image 3 whatever the mouse does.
    ''' </summary>
    Private Sub OPTION_GUILL_FR_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_GUILL_FR.MouseEnter
        If M0.ACT_PC_Guill = False Then M0.MesImages(OPTION_GUILL_FR, "Guillemets2.gif")
    End Sub

    Private Sub OPTION_GUILL_FR_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_GUILL_FR.MouseLeave
        If M0.ACT_PC_Guill = False Then M0.MesImages(OPTION_GUILL_FR, "Guillemets1.gif")
    End Sub

    Private Sub OPTION_ORTHOG_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_ORTHOG.MouseEnter
        If M0.ACT_PC_Orthog = False Then M0.MesImages(OPTION_ORTHOG, "Orthographe2.gif")
    End Sub

    Private Sub OPTION_ORTHOG_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_ORTHOG.MouseLeave
        If M0.ACT_PC_Orthog = False Then M0.MesImages(OPTION_ORTHOG, "Orthographe1.gif")
    End Sub

    Private Sub OPTION_NB_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_NB.MouseEnter
        If M0.ACT_PC_Nb = False Then M0.MesImages(OPTION_NB, "Nombres2.gif")
    End Sub

    Private Sub OPTION_NB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_NB.MouseLeave
        If M0.ACT_PC_Nb = False Then M0.MesImages(OPTION_NB, "Nombres1.gif")
    End Sub

    Private Sub OPTION_SPEC_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_SPEC.MouseEnter
        If M0.ACT_PC_Spec = False Then M0.MesImages(OPTION_SPEC, "Speciaux2.gif")
    End Sub

    Private Sub OPTION_SPEC_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_SPEC.MouseLeave
        If M0.ACT_PC_Spec = False Then M0.MesImages(OPTION_SPEC, "Speciaux1.gif")
    End Sub

    Private Sub OPTION_MAJUSC_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_MAJUSC.MouseEnter
        If M0.ACT_PC_Maj = False Then M0.MesImages(OPTION_MAJUSC, "Majuscules2.gif")
    End Sub

    Private Sub OPTION_MAJUSC_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPTION_MAJUSC.MouseLeave
        If M0.ACT_PC_Maj = False Then M0.MesImages(OPTION_MAJUSC, "Majuscules1.gif")
    End Sub

    Private Sub FERMER_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FERMER.MouseEnter
        M0.MesImages(FERMER, "Retour2.gif")
    End Sub

    Private Sub FERMER_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FERMER.MouseLeave
        M0.MesImages(FERMER, "Retour1.gif")
    End Sub

    ''' <summary>
    ''' MouseDown shows the pressed image 3 whatever the current state. If the option was on, the
    ''' Click handler that follows turns it off and replaces the image with 2.
    ''' </summary>
    Private Sub OPTION_GUILL_FR_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_GUILL_FR.MouseDown
        M0.MesImages(OPTION_GUILL_FR, "Guillemets3.gif")
    End Sub

    Private Sub OPTION_MAJUSC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_MAJUSC.MouseDown
        M0.MesImages(OPTION_MAJUSC, "Majuscules3.gif")
    End Sub

    Private Sub OPTION_SPEC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_SPEC.MouseDown
        M0.MesImages(OPTION_SPEC, "Speciaux3.gif")
    End Sub

    Private Sub OPTION_NB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_NB.MouseDown
        M0.MesImages(OPTION_NB, "Nombres3.gif")
    End Sub

    Private Sub OPTION_ORTHOG_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OPTION_ORTHOG.MouseDown
        M0.MesImages(OPTION_ORTHOG, "Orthographe3.gif")
    End Sub

    Private Sub FERMER_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FERMER.MouseDown
        M0.MesImages(FERMER, "Retour3.gif")
    End Sub

#End Region

#Region " Fermeture de la feuille "
    ''' <summary>
    ''' Saves the final engine choice and then refreshes the summary shown on the main window. The
    ''' summary is built from the registry values, not from the M0 flags, so it shows exactly what
    ''' was persisted.
    ''' </summary>
    Private Sub F3_OptionsPC_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        '------> Enregistrement des paramètres sélectionnés
        Dim OptGuill, OptMaj, OptNb, OptOrthog, OptSpec As String

        ' Only the two known engine names are kept. Any other text, including an empty box, clears
        ' the box and marks spelling correction as off. For example, a typed "Foo" leaves
        ' "PC.OPTION.ORTHOG" = "NON" and "PC.ORTHOG.CB" = "".
        Select Case ORTHOG_CB.Text
            Case "MS Word"
            Case "NetSpell"
            Case Else
                ORTHOG_CB.Text = ""
                BdR.EcrireParametreDansRegistre("PC.OPTION.ORTHOG", "NON")
        End Select
        ' This runs after the validation above, so the stored engine name is always "MS Word",
        ' "NetSpell" or empty.
        BdR.EcrireParametreDansRegistre("PC.ORTHOG.CB", ORTHOG_CB.Text)

        ' Each option adds one indented line to the tooltip, with "(ACTIF)" appended when its
        ' registry value is "OUI".
        If BdR.LireParametreDansRegistre("PC.OPTION.MAJUSC") = "OUI" Then
            OptMaj = "     - Accentuation des majuscules (ACTIF)" & vbCrLf
        Else
            OptMaj = "     - Accentuation des majuscules" & vbCrLf
        End If

        If BdR.LireParametreDansRegistre("PC.OPTION.SPEC") = "OUI" Then
            OptSpec = "     - Création des caractères spéciaux (ACTIF)" & vbCrLf
        Else
            OptSpec = "     - Création des caractères spéciaux" & vbCrLf
        End If

        If BdR.LireParametreDansRegistre("PC.OPTION.GUILL.FR") = "OUI" Then
            OptGuill = "     - Guillemets français, en chevron (ACTIF)" & vbCrLf
        Else
            OptGuill = "     - Guillemets français, en chevron" & vbCrLf
        End If

        If BdR.LireParametreDansRegistre("PC.OPTION.NB") = "OUI" Then
            OptNb = "     - Espaces dans les nombres (ACTIF)" & vbCrLf
        Else
            OptNb = "     - Espaces dans les nombres" & vbCrLf
        End If

        ' Spelling is the last tooltip line, so it has no trailing line break. When spelling
        ' correction is active, the engine name just saved is shown in brackets.
        If BdR.LireParametreDansRegistre("PC.OPTION.ORTHOG") = "OUI" Then
            OptOrthog = "     - Correction de l'orthographe (ACTIF : " & BdR.LireParametreDansRegistre("PC.ORTHOG.CB") & ")"
        Else
            OptOrthog = "     - Correction de l'orthographe"
        End If

        ' The fixed corrections come first, then a blank line and the OPTIONS block in this order:
        ' quotes, capitals, special characters, numbers, spelling.
        M0.Frm1.ToolTip1.SetToolTip( _
        M0.Frm1.PC, "Corrections pour PC :" & vbCrLf & " - Espaces dans le texte" & vbCrLf & " - Correction des balises" & _
    vbCrLf & " - Fautes diverses..." & vbCrLf & " - Correction I vs L (automatique)" & vbCrLf & " - Guillemets droits" & _
    vbCrLf & vbCrLf & "OPTIONS :" & vbCrLf & OptGuill & OptMaj & OptSpec & OptNb & OptOrthog)

        ' Clears the flag for the options window and resets the PC_OPTIONS button on Frm1 to its
        ' idle image 1.
        M0.ACT_PC_OPTIONS = False
        M0.MesImages(M0.Frm1.PC_OPTIONS, "Preferences1.gif")
        Me.Close()
        ' Clears the shared reference to this form in M0. Load reaches the combo box through
        ' M0.Frm3, so that reference must be set again before the form is loaded another time.
        M0.Frm3 = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Each change of the check box is written to the registry at once, whether it comes from the
    ''' user or from Load setting Checked.
    ''' </summary>
    Private Sub Nb23chiffres_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nb23chiffres.CheckedChanged
        '---> correction des nombres à 2 et 3 chiffres
        Select Case Nb23chiffres.Checked

            Case True ' --> oui
                BdR.EcrireParametreDansRegistre("PC.OPTION.NB23", "OUI")
            Case False ' --> non
                BdR.EcrireParametreDansRegistre("PC.OPTION.NB23", "NON")

        End Select
    End Sub

End Class
