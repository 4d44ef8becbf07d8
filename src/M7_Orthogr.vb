Option Strict Off
Option Explicit On
Imports System.IO
Imports Word = Microsoft.Office.Interop.Word
Module M7_Orthogr
	
	' --------- Corrections Orthographiques API Word ----------
	' récupère Word s'il est déjà lancé, sinon le lance
	' ouvre le document
	' vérifie l'orthographe et enregistre
	' si des docs étaient déjà ouverts je ferme le document et laisse Word, sinon je quitte Word
	' -----------------------
	
	Public MyWord As Word.Application = New Word.ApplicationClass
	Public Sub Word_Orthog(ByVal Nom_Document As String, Optional ByVal _Visible As Boolean = True)
		
		Dim existe_doc As Boolean
		
		If M0.AnnulerCorr Then
			Exit Sub
		End If
		
		' GetObject attaches to a running Word. If none is running, CreateObject starts one.
		Try
			Try
				MyWord = CType(GetObject(, "Word.Application"), Word.Application)
			Catch e1 As System.Exception
				MyWord = CType(CreateObject("Word.Application"), Word.Application)
			End Try
		Catch e2 As System.Exception
			MsgBox("Impossible de lancer Word, est-il installé sur votre machine ?")
			M0.MonDrapeau = False
			Exit Sub
		End Try
		
		Try
			With MyWord
				
				' Remembers whether the user already had documents open, to choose Close over Quit
				' later.
				If .Documents.Count > 0 Then
					' des documents sont déjà ouverts, donc je ne fermerai pas Word
					existe_doc = True
				End If
				
				.Visible = _Visible
				
				.Documents.Open(Nom_Document)
				If (.WindowState = Word.WdWindowState.wdWindowStateMinimize) Then
					' Si le document est réduit, le ré-agrandit
					.WindowState = Word.WdWindowState.wdWindowStateMaximize
				End If
				
			End With
		Catch e As System.Exception
			MsgBox("Impossible d'ouvrir le fichier SRT")
			M0.MonDrapeau = False
			Exit Sub
		End Try
		
		' vérifie l'orthographe
		MyWord.ActiveDocument.CheckSpelling()
		MyWord.ActiveDocument.Save()
		
		If existe_doc Then
			' si avant de la lancer Word exécutait déjà un document
			' je laisse Word STP (sinon pas beau de fermer, un doc est normalement ouvert)
			MyWord.ActiveDocument.Close()
		Else
			' (sinon je ferme avant de le quitter)
			MyWord.Quit()
			MyWord = Nothing
		End If
		
		Dim Chaine As String
		Dim MonOK As Boolean
		Dim SReader As StreamReader
		
		MonOK = True
		' Retries, with no time limit, until the file can be read, since Word may still hold it
		' just after saving or quitting.
		Do While MonOK = True
			System.Windows.Forms.Application.DoEvents()
			Try
				' vérif si ça passe !
				SReader = New System.IO.StreamReader(M0.PathS & "\" & M0.NomFichier)
				Chaine = SReader.ReadLine
				SReader.Close()
				MonOK = False
			Catch e3 As Exception
			End Try
		Loop
		
		' Reloads from M0.PathS and M0.NomFichier, so Nom_Document must name that same file for
		' the corrections to appear.
		M0.Frm1.RTB.LoadFile(M0.PathS & "\" & M0.NomFichier, RichTextBoxStreamType.PlainText)
		M0.Frm1.Focus()
		
	End Sub
End Module
