Imports System.IO

Module M0 ' Classe principale

    ''' <summary>
    ''' This value is part of every backup file name, so each version writes its own backup beside
    ''' the source.
    ''' </summary>
    Public NumVersion As String = "2.3"
    Public Frm1 As New F1_Start ' Frm1 est le nom de la Classe F1, c'est la Form du tableau de bord
    Public Frm2 As New F2_Options ' Classe F2, c'est la Form des options généralistes
    Public Frm3 As New F3_OptionsPC ' Classe F3, c'estlle Formdes options spécifiques PC
    Public Frm4 As New F4_OptionsPLATINE ' Classe F4, Form des options spécifiques Platine

    ' Variables des fichiers à charger
    Friend CheminALL As String ' Chemin complet à ouvrir
    Friend Chemin As String ' Chemin du fichier à traiter
    Friend NomFichier As String ' Nom du fichier à traiter
    Friend NomFichierCopie As String ' Nom du fichier sauvegarde, c'est à dire renomé avec le numéro de version de DALRIRA dans le nom

    ' Variables répertoires I/O
    Friend PathE As String ' Path des fichiers en entrée (d'origine)
    Friend PathS As String ' Path des fichiers en sortie

    ''' <summary>
    ''' This is read once when the module is initialised, and it is the base for the skin folder.
    ''' </summary>
    Friend PATH_DALRIRA As String = Application.StartupPath ' Chemin de l'exe

    ' Variables globales passant les états de check box
    Friend OuvrirSansTrait As Boolean = False ' Ouvrir le fichier saans le traiter (sert de lecture seule)

    Friend SelectAutom_LversI As Boolean ' Pour forcer la reconstruction à partir de la dernière ligne vers le début
    Friend AnnulerCorr As Boolean = False ' Pour éviter les effets, une fois annulée, de toutes les opérations suivantes
    Friend OuvertureCancel As Boolean ' Utilisé pour savaoir s'il faut ouvrir ou non avec succès

    Friend NbCancel As Boolean ' Variable servant à sauter la vérif des erreurs de numérotation des S/Ts

    Friend PAUSE As Boolean ' Mettre en pause au cours si plusieurs sous titres en cours de traitement

    Friend ACT_PC As Boolean ' Traitement des filtres spécifiques pour Micro ordinateur activé
    Friend ACT_PC_OPTIONS As Boolean ' Traitement des filtres spécifiques pour Micro ordinateur en cours de paramétrage pour ne pas retraiter le PC alors qu'on est en cours de param
    Friend ACT_PC_Guill As Boolean ' Remplacer les guillemets par le guillemet Français « » Pour PC
    Friend ACT_PC_Maj As Boolean ' Majuscules en début de phrase pour PC
    Friend ACT_PC_Spec As Boolean ' Caractères spécifiques pour PC
    Friend ACT_PC_Nb As Boolean ' Replacer les Nb en lettres ( selon forme ci-dessous) pour PC
    Friend ACT_PC_Orthog As Boolean ' Orthographe pour PC

    Friend ACT_PLATINE As Boolean ' Traitement des filtres spécifiques pour Platine activé
    Friend ACT_PLATINE_OPTIONS As Boolean ' Traitement des filtres spécifiques pour Platine en cours de paramétrage pour ne pas retraiter le PC alors qu'on est en cours de param
    Friend ACT_PLATINE_DEBUG As Boolean = False
    Friend ACT_PLAT_BALISES As Boolean ' Traitement des balises HTML pour Platine
    Friend ACT_PLAT_Guill As Boolean ' Remplacer les guillemets par le guillemet Français « » Pour Platine
    Friend ACT_PLAT_Maj As Boolean ' Majuscules en début de phrase pour Platine
    Friend ACT_PLAT_Spec As Boolean ' Caractères spécifiques pour Platine
    Friend ACT_PLAT_Nb As Boolean ' Replacer les Nb en lettres (selon forme ci-dessous) pour Platine
    Friend ACT_PLAT_Orthog As Boolean ' Orthographe pour platine

    Friend ACT_OPTIONS As Boolean ' Traitement des filtres généraux activé
    Friend ACT_NB1 As Boolean ' Traitement des caractères NB activé
    Friend ACT_NB2 As Boolean ' Traitement des caractères NB activé
    Friend ACT_NB3 As Boolean ' Traitement des caractères NB activé

    Friend ACT_Casse As Boolean ' Majuscules onactive la mise en Maj de la ponctuation après "." "?" "!"
    Friend ACT_Mot As Boolean ' mot entier ou non : détecte le début et la fin des mots

    Friend ACT_Haut As Boolean ' Traitement majuscules ascii, composé de Case "Haut" + Case "Casse" + Case  "Mot"
    Friend ACT_Regexp As Boolean ' Traitement des Expressions Régulières
    Friend ACT_DossierIn As Boolean ' Aller chercher le Dossier des sources
    Friend ACT_DossierOut As Boolean ' Aller chercher le Dossier de sauvegarde des SRT à config en sortie
    Friend ACT_FindDossierIn As Boolean ' Active la recherche du répertoire Entrée
    Friend ACT_FindDossierOut As Boolean ' Active la recherche du répertoire Sortie

    Friend InfosInit As String 'Sert pour restaurer l'état de départ de la InfosLabel une fois que ça a été positionné sur autre chose (Cf F1)

    ' Variables de l'ouverture
    Friend MonDrapeau As Boolean ' Passage R ou RW au disque ?

    <STAThread()>
    Sub Main() ' Variable qui intercepte et effectue des vérifications avant de lancer la F1
        ' Only this one key is tested. If it is missing, every default below is written again; if
        ' it exists, none of them are written, even when others are missing.
        If BdR.LireParametreDansRegistre("PC.OPTION.GUILL.FR") = "Inexistant" Then
            BdR.EcrireParametreDansRegistre("PC.OPTION.GUILL.FR", "OUI")
            BdR.EcrireParametreDansRegistre("PC.OPTION.MAJUSC", "OUI")
            BdR.EcrireParametreDansRegistre("PC.OPTION.SPEC", "OUI")
            BdR.EcrireParametreDansRegistre("PC.OPTION.NB", "OUI")
            BdR.EcrireParametreDansRegistre("PC.OPTION.NB23", "NON")
            BdR.EcrireParametreDansRegistre("PC.OPTION.ORTHOG", "NON")
            BdR.EcrireParametreDansRegistre("PC.ORTHOG.CB", "")
            BdR.EcrireParametreDansRegistre("PLAT.MODELE", "KiSS DP-1000 firmware 2.76")
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.BALISE", "OUI")
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.GUILL.FR", "NON")
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.MAJUSC", "NON")
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.SPEC", "NON")
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.NB", "OUI")
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.NB23", "NON")
            BdR.EcrireParametreDansRegistre("PLAT.OPTION.ORTHOG", "NON")
            BdR.EcrireParametreDansRegistre("PLAT.ORTHOG.CB", "")
            BdR.EcrireParametreDansRegistre("ENTREE.TJ", "NON")
            BdR.EcrireParametreDansRegistre("TB.ENTREE", "C:\")
            BdR.EcrireParametreDansRegistre("SORTIE.TJ", "OUI")
            BdR.EcrireParametreDansRegistre("TB.SORTIE", "")
        End If


        ' Main blocks here until F1 closes, and the application ends afterwards.
        Frm1.ShowDialog()
    End Sub

    Friend Sub OuvrirFichier()
        ' Ouvre le fichier avec une fh de sélect et le prepare
        Dim ContenuTexte As String
        Dim DialogueOuvrir As New OpenFileDialog
        Dim Nb, NbMaj As Integer
        Dim LongueurTexte As Long
        Dim FichierEntree As IO.FileInfo

        ' This is reset on every call, so the caller sees only the result of this attempt.
        OuvertureCancel = False ' Réinitialise la variable
        PathE = BdR.LireParametreDansRegistre("TB.ENTREE")
        ' A missing input folder is replaced by "C:\" and saved, so the dialog always opens on an
        ' existing folder.
        If System.IO.Directory.Exists(PathE) = True Then
        Else
            PathE = "C:\"
            BdR.EcrireParametreDansRegistre("TB.ENTREE", PathE)
        End If

        ' 1ère phase : Sélectionner le *.SRT source originale
        ' Ici on doit récupérer une variable avec le Path complet du Filename avct le *.srt
        With DialogueOuvrir
            .Filter = "Fichier SubRip (*.srt)|*.srt"
            .Title = "Sélectionnez le fichier de sous-titre à traiter"
            .ValidateNames = True
            .CheckFileExists = True
            .CheckPathExists = True ' Si le path complet du Name en cours exists
            .DefaultExt = "*.srt" ' Ajoute l'extension par défaut si aucun n'est donné
            .DereferenceLinks = True ' Determine the returned name if user click a shortcut
            .RestoreDirectory = False
            .InitialDirectory = PathE ' Specifie le repertoire (Path complet) du Name en cours
            .Multiselect = False ' Vrai, autorise la multisélection
        End With
        Select Case DialogueOuvrir.ShowDialog ' Equivalent à une Form Dialog qui a traité ses infos
            Case DialogResult.OK ' OK sélectionné ; Récupère le path du filename en cours
                CheminALL = DialogueOuvrir.FileName
                Chemin = Path.GetDirectoryName(CheminALL)
                NomFichier = Path.GetFileName(CheminALL)
                ' Example: "film.srt" gives "film (Avant DALRIRA 2.3).srt". Both parts assume a
                ' three-letter extension after the dot.
                NomFichierCopie = Mid(NomFichier, 1, Len(NomFichier) - 4) & " (Avant DALRIRA " & NumVersion & ")." & NomFichier.Substring(Len(NomFichier) - 3, 3)

                ' Chemin du *.SRT sauvegarde en Output
                If BdR.LireParametreDansRegistre("SORTIE.TJ") = "OUI" Then
                    PathS = Chemin
                Else
                    PathS = BdR.LireParametreDansRegistre("TB.SORTIE")
                End If
                ' TB.SORTIE defaults to "", which never exists as a folder. Without SORTIE.TJ =
                ' "OUI", the output falls back to the source folder, and the reset registry values
                ' stop this message from coming back.
                If System.IO.Directory.Exists(PathS) = True Then
                Else
                    PathS = Chemin
                    BdR.EcrireParametreDansRegistre("TB.SORTIE", "")
                    BdR.EcrireParametreDansRegistre("SORTIE.TJ", "OUI")
                    MsgBox("Le répertoire du SRT de sortie n'existe pas, cette option est annulée.")
                End If

            Case DialogResult.Cancel
                OuvertureCancel = True
                Exit Sub
        End Select


        ' Controle du fichier 
        FichierEntree = New IO.FileInfo(CheminALL)
        ' This is checked before any copy, so an empty file leaves no backup and is not moved.
        If FichierEntree.Length = 0 Then
            MsgBox("Le fichier que vous cherchez à ouvrir est vide, l'opération est annulée")
            OuvertureCancel = True
            Exit Sub
        End If


        ' 2ème phase : Il faut préparer la copie du *.SRT original et debutter le traitement sur la copie, à la fin de la procédure
        ' ----------------------------------------------

        ' Ici on doit générer une variable contenant le NomDU fichier avec en plus le X de traitement du DALRIRA

        On Error Resume Next 'Nécessaire en cas d'erreur, l'objet Err n'est pas alimenté ?
        Err.Clear()


        ' Makes a backup file, unless this version already made one: that one holds the original.
        If Not File.Exists(Chemin & "\" & NomFichierCopie) Then FileCopy(CheminALL, (Chemin & "\" & NomFichierCopie))

        ' Error 55 is the runtime's "file already open". Any error stops the routine before the
        ' output copy and the Kill, so the source is left untouched.
        Select Case Err.Number ' Debut du traitementd d'erreur 1ère phase ; la copie est formatée et renommée
            Case 0
                ' rien a signaler
            Case 55
                MsgBox("Erreur DALRIRA A1 : Le fichier """ & NomFichierCopie & """ existe déjà et est en cours d'utilisation ! Fermez-le et recommencez.")
                OuvertureCancel = True
                Exit Sub
            Case Else
                MsgBox("Erreur DALRIRA A2 : Le programme à produit l'erreur " & Err.Number & " au moment de la copie du fichier """ & NomFichierCopie & """.")
                OuvertureCancel = True
                Exit Sub
        End Select ' Fin du test d'erreur dans le 1er FileCopy


        ' Phase 3 : Teste si le répertoire de sauvegarde (contenu dansn PathS) diffère et copie le SRT dans ce répertoire
        ' -----------------------

        ' Ici on teste si Chemin & NomFichier sont = en string à CheminALL si oui on ne copie pas sinon 
        Dim aCheminALLTest As String

        ' Path of the *.SRT use it into renaming and copy when SAVING process

        aCheminALLTest = IO.Path.Combine(PathS, NomFichier)
        ' Path.Combine gives the open dialog's own form of the path, on a drive root such as "C:\"
        ' too, so the comparison below matches CheminALL for the same file. The first character is
        ' kept out of the collapse, so a network path keeps its leading "\\".
        aCheminALLTest = Left(aCheminALLTest, 1) & Replace(Mid(aCheminALLTest, 2), "\\", "\") ' Remplace le "\\" double shash par "\" simpleshash

        ' The comparison is an exact string comparison. When both paths are equal, the file is
        ' processed in place and nothing is moved.
        If Not (CheminALL = aCheminALLTest) Then ' Si le Path à venir enregistrer est différent du path à ouvrir on effectue une phase 3 de copie du fichier

            On Error Resume Next
            Err.Clear()


            ' Copie du SRT original dans le répertoire de sortie
            FileCopy(CheminALL, aCheminALLTest)

            Select Case Err.Number
                Case 0
                    ' rien a signaler
                Case 55 ' Le fichier existe, donc on notifie une erreur
                    MsgBox("B : Le fichier """ & NomFichier & """ existe déjà et est en cours d'utilisation ! Fermez-le et recommencez.")
                    OuvertureCancel = True
                    Exit Sub
                Case Else
                    MsgBox("B : Le programme à produit l'erreur " & Err.Number & " au moment de la copie du fichier """ & NomFichier & """.")
                    OuvertureCancel = True
                    Exit Sub
            End Select

            ' 5ème phase : une fois la copie du SRT 2 effectuée on supprime le SRT original pour éviter la confusion à la fin du traitement
            ' ----------------------

            Kill(CheminALL)


        End If ' Fin de la phase test le Path à ouvrir est <> du Path à sauvegarder 


        ' The label text is saved before it is overwritten, so that it can be restored later.
        InfosInit = Frm1.Infos.Text
        Frm1.Infos.Text = (PathS & "\" & NomFichier)
        Frm1.Infos.Text = Replace(Frm1.Infos.Text, "\\", "\")

        ' This reads from PathS, because after the move that is where the file is.
        Frm1.RTB.LoadFile(PathS & "\" & NomFichier, RichTextBoxStreamType.PlainText)
        Frm1.Refresh()
        ' With ENTREE.TJ = "OUI", the next dialog opens in the folder of this file.
        If BdR.LireParametreDansRegistre("ENTREE.TJ") = "OUI" Then
            BdR.EcrireParametreDansRegistre("TB.ENTREE", Chemin)
        End If


        ContenuTexte = Frm1.RTB.Text

        'Cette boucle compte le nombre de "II" majuscules dans le S/T
        ' Préinit le nombre de caractère
        Nb = 0
        NbMaj = 0


        ' Find returns -1 when nothing more is found, but that last search still adds one to
        ' NbMaj, so NbMaj - 1 is the real count. Each search starts one character after the
        ' previous match, so "III" counts as two.
        Do Until Nb = -1 ' Tant qune recherche avec la fonction Find rend -1, continuer
            Nb = Frm1.RTB.Find("II", Nb + 1, RichTextBoxFinds.MatchCase)
            NbMaj += 1 ' La variable incrémentée atteindra le nombre d'occurrence
        Loop ' Fin du comptage de I

        LongueurTexte = Len(ContenuTexte) ' len de la chaîne S/T

        ' Example: 9150 characters with 10 "II" gives 10 > 10, false, so the flag becomes True;
        ' with 11 it becomes False. This is more than one "II" per 915 characters.
        If NbMaj - 1 > LongueurTexte / 915 Then
            SelectAutom_LversI = False
        Else
            SelectAutom_LversI = True
        End If
    End Sub

    Friend Sub OuvrirFichierSansTraitement() ' Ouvre le fichier avec une fh de sélect et sans le traiter
        Dim DialogueOuvrir As New OpenFileDialog

        ' This is set before the dialog and not reset here, so it stays True even when the user
        ' cancels.
        OuvrirSansTrait = True
        OuvertureCancel = False ' Réinitialise la variable
        PathE = BdR.LireParametreDansRegistre("TB.ENTREE")
        If System.IO.Directory.Exists(PathE) = True Then
        Else
            PathE = "C:\"
            BdR.EcrireParametreDansRegistre("TB.ENTREE", PathE)
        End If

        ' 1ère phase : Sélectionner le *.SRT source originale
        ' Ici on doit récupérer une variable avec le Path complet du Filename avct le *.srt
        With DialogueOuvrir
            .Filter = "Fichier SubRip (*.srt)|*.srt"
            .Title = "Sélectionnez le fichier de sous-titre à ouvrir"
            .ValidateNames = True
            .CheckFileExists = True
            .CheckPathExists = True ' Si le path complet du Name en cours exists
            .DefaultExt = "*.srt" ' Ajoute l'extension par défaut si aucun n'est donné
            .DereferenceLinks = True ' Determine the returned name if user click a shortcut
            .RestoreDirectory = False
            .InitialDirectory = PathE ' Specifie le repertoire (Path complet) du Name en cours
            .Multiselect = False ' Vrai, autorise la multisélection
        End With

        Select Case DialogueOuvrir.ShowDialog ' Equivalent à une Form Dialog qui a traité ses infos
            Case DialogResult.OK ' OK sélectionné ; Récupère le path du filename en cours
                CheminALL = DialogueOuvrir.FileName
                Chemin = Path.GetDirectoryName(CheminALL)
                NomFichier = Path.GetFileName(CheminALL)
                ' The output folder is the source folder. No backup or move happens in this mode.
                PathS = Chemin
                Dim FichierEntree As New IO.FileInfo(CheminALL)

                If FichierEntree.Length = 0 Then

                    MsgBox("Le fichier que vous cherchez à ouvrir est vide, l'opération est annulée")
                    OuvertureCancel = True
                    Exit Sub
                End If

            Case DialogResult.Cancel
                OuvertureCancel = True
                Exit Sub
        End Select

        Frm1.Infos.Text = PathS + "\" + NomFichier
        Frm1.Infos.Text = Frm1.Infos.Text.Replace("\\", "\")
        ' Unlike OuvrirFichier, this is saved after the label shows the path, so restoring it
        ' gives back the path.
        InfosInit = Frm1.Infos.Text

        Frm1.RTB.LoadFile((PathS & "\" & NomFichier), RichTextBoxStreamType.PlainText)
        Frm1.Refresh()
        If BdR.LireParametreDansRegistre("ENTREE.TJ") = "OUI" Then
            BdR.EcrireParametreDansRegistre("TB.ENTREE", Chemin)
        End If
    End Sub

    ''' <summary>
    ''' MonControle is late-bound, so any control with an Image property works. A missing file or a
    ''' control without Image is swallowed and the control keeps its current image.
    ''' </summary>
    Friend Sub MesImages(ByVal MonControle As Object, ByVal MonImage As String)
        ' Charge l'image du skin dans le contrôle
        Try
            MonControle.Image = Image.FromFile(IO.Path.Combine(PATH_DALRIRA, "skin", MonImage))
        Catch ex As Exception
        End Try
    End Sub

End Module
