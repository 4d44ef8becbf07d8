' Rewrites the text of the main form's rich text box in place, with each routine reading
' M0.Frm1.RTB.Text, transforming it and writing it back. DATA_Rempl and DATA_RemplRegex apply an
' ordered list of literal or regular-expression replacements read from a file under
' PATH_DALRIRA\data. Aaccentue steps through each stand-alone capital A and waits for the user to
' choose À or A on the NB panel of the CorrSA tab. Every routine returns at once when
' M0.AnnulerCorr is set. Aaccentue moves on only when M0.PAUSE is cleared or M0.NbCancel is set
' from outside it.
Option Strict Off
Option Explicit On
Imports System.IO
Module M4_CaractEvol
	''' <summary>
	''' Each line of the file is a rule of the form search;replacement; and the rules run top to
	''' bottom on the whole text, so a later rule sees the output of earlier ones. The box is
	''' written only once, after the last rule.
	''' </summary>
	Public Sub DATA_Rempl(ByVal Fichier As String)
		
		Dim aLigne As String
		Dim NumPos1, Numpos2 As Integer
		Dim aChaineAremp As String
		Dim aChaineRemplact As String
		Dim TexteA As String
		
		If M0.AnnulerCorr Then
			Exit Sub
		End If
		
		' A missing file only shows a message: the box keeps its text and the caller is not told.
		If File.Exists(M0.PATH_DALRIRA & "\data\" & Fichier) Then
		Else
			MsgBox("Impossible de trouver le fichier " & Fichier)
			Exit Sub
		End If
		
		' Uses VB file number 1, so no other file may be open under that number while this runs.
		FileOpen(1, M0.PATH_DALRIRA & "\data\" & Fichier, OpenMode.Input)
		
		TexteA = M0.Frm1.RTB.Text
		NumPos1 = 0
		Numpos2 = 0
		aChaineAremp = ""
		aChaineRemplact = ""
		
		' The file is closed even when a line is not in the form above.
		Try
			Do While Not EOF(1)
				aLigne = LineInput(1)
				NumPos1 = aLigne.IndexOf(";")
				' Both separators are required. With no first ';' NumPos1 is -1 and Substring(0,
				' -1) throws, and with no second ';' the length Numpos2 - NumPos1 - 1 goes
				' negative and throws. Either exception leaves the routine with the box unchanged.
				Numpos2 = aLigne.IndexOf(";", NumPos1 + 1)
			
				aChaineAremp = aLigne.Substring(0, NumPos1)
			
				' Line breaks are written in the file as the text vbLf joined with &, and these
				' replaces turn them into real line feeds. For example, 'fin & vbLf' becomes 'fin'
				' followed by a line feed.
				aChaineAremp = aChaineAremp.Replace("vbLf & ", vbLf)
				aChaineAremp = aChaineAremp.Replace(" & vbLf", vbLf)
			
				aChaineRemplact = aLigne.Substring(NumPos1 + 1, Numpos2 - NumPos1 - 1)
			
				aChaineRemplact = aChaineRemplact.Replace("vbLf & ", vbLf)
				aChaineRemplact = aChaineRemplact.Replace(" & vbLf", vbLf)
			
				' An empty search part, from a line starting with ';', makes String.Replace throw
				' ArgumentException, while an empty replacement deletes every occurrence.
				TexteA = TexteA.Replace(aChaineAremp, aChaineRemplact)
			
			Loop
		
		Finally
			FileClose(1)
		End Try
		
		M0.Frm1.RTB.Text = TexteA
		
	End Sub
	''' <summary>
	''' Uses the same file format and rule order as DATA_Rempl, but the first part is a .NET regular
	''' expression and the second a substitution pattern, so $1 refers to a group and literal '.',
	''' '(' or '$' must be escaped. There is no vbLf translation here, so line feeds are matched
	''' with \n.
	''' </summary>
	Public Sub DATA_RemplRegex(ByVal Fichier As String)
		
		Dim aLigne As String
		Dim NumPos1, Numpos2 As Integer
		Dim aChaineAremp As String
		Dim aChaineRemplact As String
		Dim TexteA As String
		
		If M0.AnnulerCorr Then
			Exit Sub
		End If
		
		If File.Exists(M0.PATH_DALRIRA & "\data\" & Fichier) Then
		Else
			MsgBox("Impossible de trouver le fichier " & Fichier)
			Exit Sub
		End If
		
		FileOpen(1, M0.PATH_DALRIRA & "\data\" & Fichier, OpenMode.Input)
		
		TexteA = M0.Frm1.RTB.Text
		NumPos1 = 0
		Numpos2 = 0
		aChaineAremp = ""
		aChaineRemplact = ""
		
		Try
			Do While Not EOF(1)
				aLigne = LineInput(1)
				NumPos1 = aLigne.IndexOf(";")
				Numpos2 = aLigne.IndexOf(";", NumPos1 + 1)
			
				aChaineAremp = aLigne.Substring(0, NumPos1)
				aChaineRemplact = aLigne.Substring(NumPos1 + 1, Numpos2 - NumPos1 - 1)
			
				' An invalid pattern throws ArgumentException here, and the box is not updated.
				TexteA = System.Text.RegularExpressions.Regex.Replace(TexteA, aChaineAremp, aChaineRemplact)
			
			Loop
		
		Finally
			FileClose(1)
		End Try
		
		M0.Frm1.RTB.Text = TexteA
		
	End Sub
	Public Sub Aaccentue()
		
		If M0.AnnulerCorr Then
			Exit Sub
		End If
		
		Dim TxtSource As String = M0.Frm1.RTB.Text
		Dim TxtSortie As String
		
		TxtSortie = TxtSource
		
		M0.Frm1.RTB.Text = TxtSortie
		
		' When no such A exists the panel is never shown and only the final reset below runs.
		If Text.RegularExpressions.Regex.IsMatch(TxtSource, "[\s""|>]A\s") Then
			
			M0.Frm1.TabControl.SelectedTab = M0.Frm1.CorrSA
			
			M0.Frm1.NB.Enabled = True
			M0.Frm1.NB.Text = "Correction des «" & ChrW(160) & "A" & ChrW(160) & "» en «" & ChrW(160) & "À" & ChrW(160) & "»"
			M0.MesImages(M0.Frm1.NB_Annuler, "QuitterNb1.gif")
			M0.MesImages(M0.Frm1.NB_OK, "Valider1.gif")
			M0.MesImages(M0.Frm1.NB1, "Coche1.gif")
			M0.MesImages(M0.Frm1.NB2, "Coche1.gif")
			
			M0.Frm1.NB3.Enabled = False
			M0.Frm1.Lab_NB3.Enabled = False
			M0.MesImages(M0.Frm1.NB3, "Coche4.gif")
			
			Dim MonTexte As String
			Dim MonTexteB As String
			
			Dim MonIndex As Boolean
			
			MonTexte = M0.Frm1.RTB.Text
			
			M0.NbCancel = False
			
			' RightToLeft yields matches from the end of the text toward the start, so each edit
			' lies after the remaining matches and their indexes in the snapshot MonTexte still
			' fit the live box text.
			Dim ER As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("([\s""|>])A(\s)", System.Text.RegularExpressions.RegexOptions.RightToLeft)
			Dim Mt As System.Text.RegularExpressions.Match = ER.Match(MonTexte)
			
			' The maximum is the match count, and the check before each increment keeps Value
			' within it.
			M0.Frm1.BarNB.Maximum = Text.RegularExpressions.Regex.Matches(M0.Frm1.RTB.Text, "[\s""|>]A\s").Count
			
			Do While Mt.Success
				
				M0.Frm1.Lab_NB1.Text = ""
				M0.Frm1.Lab_NB2.Text = ""
				M0.Frm1.NB1.Enabled = False
				M0.Frm1.NB2.Enabled = False
				M0.Frm1.Lab_NB1.Enabled = False
				M0.Frm1.Lab_NB2.Enabled = False
				M0.Frm1.NB_OK.Enabled = False
				M0.MesImages(M0.Frm1.NB_OK, "Valider4.gif")
				M0.MesImages(M0.Frm1.NB1, "Coche4.gif")
				M0.MesImages(M0.Frm1.NB2, "Coche4.gif")
				
				If M0.Frm1.BarNB.Value < M0.Frm1.BarNB.Maximum Then
					M0.Frm1.BarNB.Value = M0.Frm1.BarNB.Value + 1
				End If
				
				M0.Frm1.Cursor = Cursors.WaitCursor
				' DoEvents lets a cancel click set NbCancel between matches. On cancel the panel
				' is reset, and any choices already written to the box are kept.
				Application.DoEvents()
				If M0.NbCancel Then
					M0.ACT_NB1 = False
					M0.ACT_NB2 = False
					M0.ACT_NB3 = False
					M0.Frm1.Lab_NB1.Text = ""
					M0.Frm1.Lab_NB2.Text = ""
					M0.Frm1.Lab_NB3.Text = ""
					M0.Frm1.Cursor = Cursors.Default
					M0.Frm1.ToolTip1.SetToolTip(M0.Frm1.BarNB, "")
					M0.Frm1.ToolTip1.SetToolTip(M0.Frm1.NB2, "")
					M0.Frm1.BarNB.Value = 0
					M0.Frm1.NB3.Enabled = True
					M0.Frm1.Lab_NB3.Enabled = True
					M0.Frm1.NB_OK.Enabled = True
					M0.Frm1.NB_Annuler.Enabled = True
					M0.Frm1.NB.Enabled = False
					M0.Frm1.NB.Text = ""
					M0.MesImages(M0.Frm1.NB_Annuler, "QuitterNb4.gif")
					M0.MesImages(M0.Frm1.NB_OK, "Valider4.gif")
					M0.MesImages(M0.Frm1.NB1, "Coche4.gif")
					M0.MesImages(M0.Frm1.NB2, "Coche4.gif")
					M0.MesImages(M0.Frm1.NB3, "Coche4.gif")
					
					MsgBox("Vous laissez des «" & ChrW(160) & "A" & ChrW(160) & "» non corrigés.")
					M0.MonDrapeau = False
					Exit Sub
				End If
				
				MonIndex = False
				
				If MonIndex = False Then
					
					Dim GNB1 As System.Text.RegularExpressions.Group = Mt.Groups(1)
					Dim GNB2 As System.Text.RegularExpressions.Group = Mt.Groups(2)
					
					' Mt.Index points at the leading character of the match, so the A itself is
					' one position further on.
					M0.Frm1.RTB.Find("A", Mt.Index + 1, RichTextBoxFinds.None)
					
					M0.Frm1.Lab_NB1.Text = "À"
					M0.Frm1.Lab_NB2.Text = "A"
					M0.Frm1.ToolTip1.SetToolTip(M0.Frm1.NB2, "Si vous pouvez remplacer «" & ChrW(160) & "A" & ChrW(160) & "» par «" & ChrW(160) & "AVAIT" & ChrW(160) & "».")
					' The À option is preselected, so confirming without changing the choice
					' writes À.
					M0.ACT_NB1 = True
					M0.ACT_NB2 = False
					
					M0.MesImages(M0.Frm1.NB1, "Coche3.gif")
					M0.MesImages(M0.Frm1.NB2, "Coche1.gif")
					
					M0.Frm1.NB1.Enabled = True
					M0.Frm1.NB2.Enabled = True
					M0.Frm1.Lab_NB1.Enabled = True
					M0.Frm1.Lab_NB2.Enabled = True
					M0.Frm1.NB_OK.Enabled = True
					M0.MesImages(M0.Frm1.NB_OK, "Valider1.gif")
					
					' Busy-waits with DoEvents, with Timer1 running, until PAUSE is cleared from
					' outside this routine.
					M0.PAUSE = True
					M0.Frm1.Cursor = Cursors.Default
					M0.Frm1.Timer1.Start()
					
					Do While M0.PAUSE
						Application.DoEvents()
					Loop
					
					M0.Frm1.Timer1.Stop()
					M0.MesImages(M0.Frm1.NB_OK, "Valider2.gif")
					
					M0.Frm1.RTB.Focus()
					
					If M0.NbCancel Then
						M0.ACT_NB1 = False
						M0.ACT_NB2 = False
						M0.ACT_NB3 = False
						
						M0.Frm1.Lab_NB1.Text = ""
						M0.Frm1.Lab_NB2.Text = ""
						M0.Frm1.Lab_NB3.Text = ""
						
						M0.Frm1.Cursor = Cursors.Default
						
						M0.Frm1.ToolTip1.SetToolTip(M0.Frm1.BarNB, "")
						M0.Frm1.ToolTip1.SetToolTip(M0.Frm1.NB2, "")
						
						M0.Frm1.BarNB.Value = 0
						
						M0.Frm1.NB.Text = ""
						M0.Frm1.NB3.Enabled = True
						M0.Frm1.Lab_NB3.Enabled = True
						M0.Frm1.NB_OK.Enabled = True
						M0.Frm1.NB_Annuler.Enabled = True
						
						M0.Frm1.NB.Enabled = False
						
						M0.MesImages(M0.Frm1.NB_Annuler, "QuitterNb4.gif")
						M0.MesImages(M0.Frm1.NB_OK, "Valider4.gif")
						M0.MesImages(M0.Frm1.NB1, "Coche4.gif")
						M0.MesImages(M0.Frm1.NB2, "Coche4.gif")
						M0.MesImages(M0.Frm1.NB3, "Coche4.gif")
						
						MsgBox("Vous laissez des «" & ChrW(160) & "A" & ChrW(160) & "» non corrigés.")
						M0.MonDrapeau = False
						Exit Sub
					End If
					
					MonTexteB = Nothing
					
					' The captured leading and trailing characters are kept around the chosen
					' label's text. If both flags are set, ACT_NB2 wins because it is tested last.
					If M0.ACT_NB1 Then
						MonTexteB = GNB1.ToString & M0.Frm1.Lab_NB1.Text & GNB2.ToString
					End If
					If M0.ACT_NB2 Then
						MonTexteB = GNB1.ToString & M0.Frm1.Lab_NB2.Text & GNB2.ToString
					End If
					
					' VB Replace with Start = Mt.Index + 1 returns only the text from the match
					' onward, with its first occurrence (the match itself) replaced, so the prefix
					' is added back. For example, in 'il A fait' the match ' A ' is at index 2,
					' and 'il' + ' À fait' gives 'il À fait'.
					M0.Frm1.RTB.Text = M0.Frm1.RTB.Text.Substring(0, Mt.Index) & Replace(M0.Frm1.RTB.Text, Mt.ToString, MonTexteB, Mt.Index + 1, 1)
					
				End If
				
				Mt = Mt.NextMatch
			Loop
			
		End If
		
		' Reached both after the last match and when no A was found. It clears the choice flags
		' and labels and returns the panel to its idle state.
		M0.Frm1.BarNB.Value = 0
		M0.ACT_NB1 = False
		M0.ACT_NB2 = False
		M0.ACT_NB3 = False
		M0.Frm1.Lab_NB1.Text = ""
		M0.Frm1.Lab_NB2.Text = ""
		M0.Frm1.Lab_NB3.Text = ""
		
		M0.Frm1.Cursor = Cursors.Default
		
		M0.Frm1.ToolTip1.SetToolTip(M0.Frm1.BarNB, "")
		M0.Frm1.ToolTip1.SetToolTip(M0.Frm1.NB2, "")
		
		M0.Frm1.BarNB.Value = 0
		
		M0.Frm1.NB.Text = ""
		M0.Frm1.NB3.Enabled = True
		M0.Frm1.Lab_NB3.Enabled = True
		M0.Frm1.NB_OK.Enabled = True
		M0.Frm1.NB_Annuler.Enabled = True
		
		M0.Frm1.NB.Enabled = False
		
		M0.MesImages(M0.Frm1.NB_Annuler, "QuitterNb4.gif")
		M0.MesImages(M0.Frm1.NB_OK, "Valider4.gif")
		M0.MesImages(M0.Frm1.NB1, "Coche4.gif")
		M0.MesImages(M0.Frm1.NB2, "Coche4.gif")
		M0.MesImages(M0.Frm1.NB3, "Coche4.gif")
		
	End Sub
End Module
