' Normalises the characters in the rich text box to a plainer set through ordered string replaces.
' PlatineKiss runs the same steps as PlatineAutre, then also strips accents from capital letters
' and splits ligatures.
Option Strict Off
Option Explicit On
Module M6_Platines
	Public Sub PlatineKiss()
		
		If M0.AnnulerCorr Then
			Exit Sub
		End If
		
		Dim TxtSource As String
		Dim TxtSortie As String
		
		TxtSource = M0.Frm1.RTB.Text
		TxtSortie = TxtSource
		
		TxtSortie = TxtSortie.Replace("ˆ", "")
		' Every '>' becomes Chr(187) and, two steps below, every '<' becomes Chr(171), so any tags
		' still in the text lose their brackets.
		TxtSortie = TxtSortie.Replace(Chr(62), Chr(187))
		' Must follow the '>' step because it turns a converted ' --> ' arrow back. No such undo
		' exists for '<'.
		TxtSortie = TxtSortie.Replace(" --" & Chr(187) & " ", " --> ")
		TxtSortie = TxtSortie.Replace(Chr(60), Chr(171))
		TxtSortie = TxtSortie.Replace("„", "")
		TxtSortie = TxtSortie.Replace("‚", ",")
		TxtSortie = TxtSortie.Replace("`", "'")
		TxtSortie = TxtSortie.Replace("ƒ", "f")
		TxtSortie = TxtSortie.Replace("€", "E")
		TxtSortie = TxtSortie.Replace("_", "-")
		TxtSortie = TxtSortie.Replace("]", "}")
		TxtSortie = TxtSortie.Replace("[", "{")
		TxtSortie = TxtSortie.Replace("©", "(c)")
		TxtSortie = TxtSortie.Replace("®", "(r)")
		TxtSortie = TxtSortie.Replace("¼", "1/4")
		TxtSortie = TxtSortie.Replace("½", "1/2")
		TxtSortie = TxtSortie.Replace("¾", "3/4")
		TxtSortie = TxtSortie.Replace("éâ", "éa")
		TxtSortie = TxtSortie.Replace("Œ", "OE")
		TxtSortie = TxtSortie.Replace("œ", "oe")
		TxtSortie = TxtSortie.Replace("Ń", "N")
		TxtSortie = TxtSortie.Replace("ń", "n")
		
		' Only capitals are listed and À is absent, so 'À' and all lowercase accented letters are
		' kept, while 'É' becomes 'E'.
		TxtSortie = Text.RegularExpressions.Regex.Replace(TxtSortie, "[ÁÂÃÄÅ]", "A")
		TxtSortie = Text.RegularExpressions.Regex.Replace(TxtSortie, "[ÈÉÊË]", "E")
		TxtSortie = Text.RegularExpressions.Regex.Replace(TxtSortie, "[ÌÍÎÏ]", "I")
		TxtSortie = Text.RegularExpressions.Regex.Replace(TxtSortie, "[ÒÓÕÖÔ]", "O")
		TxtSortie = Text.RegularExpressions.Regex.Replace(TxtSortie, "[ÚÙÛÜ]", "U")
		TxtSortie = TxtSortie.Replace("Ý", "Y")
		
		M0.Frm1.RTB.Text = TxtSortie
		
	End Sub
	
	Public Sub PlatineAutre()
		
		If M0.AnnulerCorr Then
			Exit Sub
		End If
		
		Dim TxtSource As String
		Dim TxtSortie As String
		
		TxtSource = M0.Frm1.RTB.Text
		TxtSortie = TxtSource
		
		TxtSortie = TxtSortie.Replace("ˆ", "")
		' The same order rule as in PlatineKiss applies: the arrow undo must come after this step.
		TxtSortie = TxtSortie.Replace(Chr(62), Chr(187))
		TxtSortie = TxtSortie.Replace(" --" & Chr(187) & " ", " --> ")
		TxtSortie = TxtSortie.Replace(Chr(60), Chr(171))
		TxtSortie = TxtSortie.Replace("„", "")
		TxtSortie = TxtSortie.Replace("‚", ",")
		TxtSortie = TxtSortie.Replace("`", "'")
		TxtSortie = TxtSortie.Replace("ƒ", "f")
		TxtSortie = TxtSortie.Replace("€", "E")
		TxtSortie = TxtSortie.Replace("_", "-")
		TxtSortie = TxtSortie.Replace("]", "}")
		TxtSortie = TxtSortie.Replace("[", "{")
		TxtSortie = TxtSortie.Replace("©", "(c)")
		TxtSortie = TxtSortie.Replace("®", "(r)")
		TxtSortie = TxtSortie.Replace("¼", "1/4")
		TxtSortie = TxtSortie.Replace("½", "1/2")
		TxtSortie = TxtSortie.Replace("¾", "3/4")
		
		M0.Frm1.RTB.Text = TxtSortie
		
	End Sub
End Module
