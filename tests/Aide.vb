Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: the program's dialogs answered by a timer (the open dialog gets Fichier, each
''' message box is closed with Reponse and its text kept in Messages), the form's own handlers
''' called by name, and an .srt file written in a new folder.
''' </summary>
Friend Module Aide

    Friend Fichier As String
    Friend Reponse As DialogResult = DialogResult.OK
    Friend ReadOnly Messages As New List(Of String)
    ' What the user does at each tick while the program waits, such as a choice in the panel.
    Friend Geste As Action
    Private WithEvents Minuteur As New Timer With {.Interval = 20}

    ''' <summary>
    ''' Puts the program in the state of a first start: settings written by M0.Main's defaults,
    ''' no text, dialogs answered from now on.
    ''' </summary>
    Friend Sub Demarrer()
        M0.PATH_DALRIRA = AppDomain.CurrentDomain.BaseDirectory
        For Each Nom As String In {"PC.OPTION.GUILL.FR", "PC.OPTION.MAJUSC", "PC.OPTION.SPEC", "PC.OPTION.NB", "PLAT.OPTION.NB", "SORTIE.TJ", "PLAT.OPTION.BALISE"}
            BdR.EcrireParametreDansRegistre(Nom, "OUI")
        Next
        For Each Nom As String In {"PC.OPTION.NB23", "PC.OPTION.ORTHOG", "PLAT.OPTION.GUILL.FR", "PLAT.OPTION.MAJUSC", "PLAT.OPTION.SPEC", "PLAT.OPTION.NB23", "PLAT.OPTION.ORTHOG", "ENTREE.TJ"}
            BdR.EcrireParametreDansRegistre(Nom, "NON")
        Next
        BdR.EcrireParametreDansRegistre("PLAT.MODELE", "KiSS DP-1000 firmware 2.76")
        BdR.EcrireParametreDansRegistre("TB.SORTIE", "")
        Appeler(M0.Frm1, "RTBannuler_Click")
        Appeler(M0.Frm1, "F1_Start_Load")
        M0.Frm1.Timer1.Interval = 10
        Messages.Clear()
        Geste = Nothing
        Fichier = Nothing
        Reponse = DialogResult.OK
        Minuteur.Stop()
        Minuteur.Start()
    End Sub

    Private Sub Minuteur_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Minuteur.Tick
        If Geste IsNot Nothing Then Geste()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Reponse
            ElseIf f.GetType().Name = "DialogForm" AndAlso Fichier IsNot Nothing Then
                f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = Fichier
                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
            ElseIf f.GetType().Name = "DialogForm" Then
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>
    ''' Calls a handler of the form, such as "PC_Click", as a click would, or as a key would
    ''' with the key's event arguments.
    ''' </summary>
    Friend Sub Appeler(ByVal Cible As Object, ByVal Gestionnaire As String, Optional ByVal e As EventArgs = Nothing)
        Dim Methode As MethodInfo = Cible.GetType().GetMethod(Gestionnaire, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        Methode.Invoke(Cible, {Cible, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' Writes the lines, joined by line feeds, into a new folder and names the file for the open
    ''' dialog.
    ''' </summary>
    Friend Function Srt(ByVal ParamArray Lignes As String()) As String
        Dim Dossier As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(Dossier)
        Fichier = IO.Path.Combine(Dossier, "film.srt")
        IO.File.WriteAllText(Fichier, String.Join(vbLf, Lignes) & vbLf)
        Return Fichier
    End Function

End Module
