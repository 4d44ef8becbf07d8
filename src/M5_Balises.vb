' Tidies the i, b and u tags in the rich text box with ordered regular-expression replaces, or
' removes them all.
Option Strict Off
Option Explicit On
Module M5_Balises
	Public Sub CorrBalises()
		
		If M0.AnnulerCorr Then
			Exit Sub
		End If
		
		Dim TxtSource As String
		
		TxtSource = M0.Frm1.RTB.Text
		
		' Tags wrapping one character inside a word are dropped, so 'l<i>e</i>' becomes 'le'. The
		' tag letters need not match.
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "([\d\w])<[ibu]>([\d\w])</[ibu]>", "$1$2")
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "(\s)<[ibu]>([\d\w])</[ibu]>([\d\w])([\d\w])", "$1$2$3$4")
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "([\d\w])([\d\w])<[ibu]>([\d\w])</[ibu]>([,\s])", "$1$2$3$4")
		
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "<[ibu]>'</[ibu]>", "'")
		
		' An opening tag inside a word moves before the preceding character, so 'a<i>bc' becomes
		' '<i>abc'.
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "([\d\w])<([ibu])>([\d\w])", "<$2>$1$3")
		
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "([\d\w])</[ibu]>([\d\w])<[ibu]>", "$1$2")
		
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "</[ibu]>'<[ibu]>", "'")
		
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "<[ibu]>'</[ibu]>'([\d\w])", "''$1")
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "'<[ibu]>'</[ibu]>([\d\w])", "''$1")
		
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "([\d\w])<[ibu]>'</[ibu]>'", "$1''")
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "([\d\w])'<[ibu]>'</[ibu]>", "$1''")
		
		' Runs after the apostrophe rules and joins touching runs. '</i><b>' is removed too, since
		' the letters are not compared.
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "</[ibu]><[ibu]>", "")
		
		' A dialogue dash at line start moves inside the tag, so '- <i>' becomes '<i>- '.
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, vbLf & "- (<[ibu]>)", vbLf & "$1- ")
		
		M0.Frm1.RTB.Text = TxtSource
		
	End Sub
	
	''' <summary>
	''' Only lowercase tags without attributes are removed.
	''' </summary>
	Public Sub SupprBalises()
		
		If M0.AnnulerCorr Then
			Exit Sub
		End If
		
		Dim TxtSource As String
		
		TxtSource = M0.Frm1.RTB.Text
		
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "<[ibu]>", "")
		TxtSource = Text.RegularExpressions.Regex.Replace(TxtSource, "</[ibu]>", "")
		M0.Frm1.RTB.Text = TxtSource
		
	End Sub
End Module
