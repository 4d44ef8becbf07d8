' Rewrites the text of Frm1.RTB in two stages. EspacesTexte runs a fixed chain of string and regex
' replacements that enforces French-style spacing around punctuation, dialogue dashes and tag
' ends, and it repairs subtitle counter and timing lines that those rules would otherwise disturb.
' EspacesNb first rejoins split numbers without asking, then runs a fixed sequence of regex passes
' over the box. For each candidate number it selects the match, fills three choice labels and
' waits in a DoEvents loop until PAUSE is cleared. Both methods return early when AnnulerCorr is
' set, and the interactive one tests NbCancel before and after each wait, so a cancel resets the
' panel and leaves.
Option Strict Off
Option Explicit On
Module M1_Espaces
    ''' <summary>
    ''' Every rule works on one local copy of the text, so the order of the calls matters: later
    ''' steps assume earlier ones already collapsed double spaces and added a space after each
    ''' period, comma and mark. String.Replace makes one left-to-right pass and does not rescan its
    ''' own output, which is why several steps are repeated in small loops.
    ''' </summary>
    Friend Sub EspacesTexte()
        ' The test comes before the box is read, so a cancelled run leaves the text exactly as it
        ' was.
        If AnnulerCorr Then Return

        Dim TXT As String
        TXT = Frm1.RTB.Text
        ' One call only shortens each run of three line feeds by one: four in a row become three,
        ' not two, because Replace does not rescan what it just produced.
        TXT = TXT.Replace(vbLf & vbLf & vbLf, vbLf & vbLf)
        ' ------------------------------------- 1ère passe ESPACES
        ' Traitement des saut de lignes
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d|\d\d|\d\d\d|\d\d\d\d)\n(\d\d:\d\d:\d\d,\d\d\d --> \d\d:\d\d:\d\d,\d\d\d)\n\n", "$1" & vbLf & "$2" & vbLf)
        ' The regex just above drops the blank line that directly follows a counter and timing
        ' pair, which is what an empty subtitle leaves behind. This loop then puts a blank line
        ' back between that pair and the next counter and timing pair. Each match consumes both
        ' pairs, so with empty cues A, B, C and D the first pass separates A from B and C from D,
        ' and the second pass reaches the B to C junction.
        For I = 1 To 2
            TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d|\d\d|\d\d\d|\d\d\d\d)\n(\d\d:\d\d:\d\d,\d\d\d --> \d\d:\d\d:\d\d,\d\d\d)\n(\d|\d\d|\d\d\d|\d\d\d\d)\n(\d\d:\d\d:\d\d,\d\d\d --> \d\d:\d\d:\d\d,\d\d\d)", "$1" & vbLf & "$2" & vbLf & vbLf & "$3" & vbLf & "$4")
        Next
        ' Une par une
        For I = 1 To 3 ' Passages
            TXT = TXT.Replace("  ", " ")
        Next I
        ' Espace autour des tirets
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "([a-züéâäàåçêëèïîìæôöòûùÿáíóúñœA-ZÇÄÅÉÆÖÜÑÁÂÀÃÊËÈÍÎÏÌÓÔÒÕÚÛÙÝŒ,;])-([\s-])", "$1 -$2")
        ' Espace avant le point et les points multiples
        TXT = TXT.Replace(" .", ".") ' Un par un
        ' Espace avant ?!...
        '   Point sans majuscule (garde les point-exclamation-interrogation-suspension)
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "([a-züéâäàåçêëèïîìæôöòûùÿáíóúñœ])\.([:!?])", "$1$2")
        '   Point à majuscule (garde les point-exclamation-interrogation)
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "([A-ZÇÄÅÉÆÖÜÑÁÂÀÃÊËÈÍÎÏÌÓÔÒÕÚÛÙÝŒ])([A-ZÇÄÅÉÆÖÜÑÁÂÀÃÊËÈÍÎÏÌÓÔÒÕÚÛÙÝŒ])\.([:!?])", "$1$2$3")
        ' Espace après le point
        '   Transforme les points en point espace
        TXT = TXT.Replace(".", ". ")
        '   Annule les points espace pour les points de suspension
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "\. \. ([\.!?])", "..$1")
        '   Annule les doubles espaces après les points
        TXT = TXT.Replace(".  ", ". ")
        ' Espaces autour des ? (un par un)
        TXT = TXT.Replace("?", " ?")
        ' With the line before, a question mark ends up with exactly one space in front: "quoi?"
        ' becomes "quoi ?", and "quoi ?" first turns into "quoi  ?" and is brought back to one
        ' space here. The next two lines do the same after the mark, giving "quoi ? ".
        TXT = TXT.Replace("  ?", " ?")
        TXT = TXT.Replace("?", "? ")
        TXT = TXT.Replace("?  ", "? ")
        ' Espace autour des ! (un par un)
        TXT = TXT.Replace("!", " !")
        ' Same four-step sequence as for question marks. The trailing space is added to every
        ' mark, including one at a line end, and the end-of-line cleanup further down removes it
        ' there.
        TXT = TXT.Replace("  !", " !")
        TXT = TXT.Replace("!", "! ")
        TXT = TXT.Replace("!  ", "! ")
        ' Remets collés les ! et ? (trois passages)
        For I = 1 To 3
            ' Spacing each mark on its own splits runs of marks, so "!!" has become " ! ! ". One
            ' Replace pass does not rejoin overlapping pairs: " ! ! ! " becomes " !! ! " on the
            ' first pass and " !!! " on the second, hence the repeated passes. The last two lines
            ' undo the space that the period rule put between a period and a following mark.
            TXT = TXT.Replace("? ?", "??")
            TXT = TXT.Replace("! !", "!!")
            TXT = TXT.Replace("! ?", "!?")
            TXT = TXT.Replace("? !", "?!")
            TXT = TXT.Replace(". ?", ".?")
            TXT = TXT.Replace(". !", ".!")
        Next I
        ' Espaces autour des ; (un par un)
        TXT = TXT.Replace(";", " ;")
        ' Semicolons get the same space-before and space-after sequence as question and
        ' exclamation marks.
        TXT = TXT.Replace("  ;", " ;")
        TXT = TXT.Replace(";", "; ")
        TXT = TXT.Replace(";  ", "; ")
        ' Enlève les espaces en trop autour des virgules et enlève l'espace avant la virgule (un par un)
        TXT = TXT.Replace(" ,", ",") 'Enlève l'espace avant la virgule
        TXT = TXT.Replace(",", ", ") 'Rajoute un espace si pas là
        ' Adding ", " after every comma also splits timings such as 00:01:02,345 into 00:01:02,
        ' 345. The regex right after these lines rejoins exactly that two-digit, colon, comma,
        ' three-digit shape, so it has to run after them.
        TXT = TXT.Replace(",  ", ", ") 'Serre les espaces après
        ' Ne pas espacer à l'intérieur des nombres
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d)(\d):(\d)(\d):(\d)(\d), (\d)(\d)(\d)", "$1$2:$3$4:$5$6,$7$8$9")
        ' Espaces autour des ":" (un par un)
        TXT = TXT.Replace(": ", " : ")
        ' Only colons already followed by a space are touched, so timings such as 00:01:02 keep
        ' their bare colons. "a: b" becomes "a : b", and the doubled space that an input of "a :
        ' b" picks up is collapsed on this line.
        TXT = TXT.Replace("  : ", " : ")
        ' A colon at a line end or directly before a tag gets a space in front and, for now, none
        ' after, so ":<" becomes " :<" with the tag still attached.
        TXT = TXT.Replace(":" & vbLf, " :" & vbLf)
        TXT = TXT.Replace("  :" & vbLf, " :" & vbLf)
        TXT = TXT.Replace(":<", " :<")
        TXT = TXT.Replace("  :<", " :<")
        ' Adds the space after every colon that now has one before it. A colon at a line end thus
        ' becomes " : " plus a line feed, and the end-of-line cleanup below strips that trailing
        ' space again. Bare colons inside timings have no leading space and are left alone.
        TXT = TXT.Replace(" :", " : ")
        TXT = TXT.Replace(" :  ", " : ")
        ' Espaces autour des tirets de début de dialogue (un par un)
        TXT = TXT.Replace(vbLf & "-", vbLf & "- ")
        ' Only a hyphen directly after a line feed is spaced as a dialogue dash, so a dash at the
        ' very start of the text is not changed by these two lines.
        TXT = TXT.Replace(vbLf & "-  ", vbLf & "- ")
        ' Nettoie la fin des balises (un par un)
        TXT = TXT.Replace(". </", ".</")
        ' The rules for periods, commas and marks add a space after each sign, which lands inside
        ' a closing tag: "Oui.</i>" became "Oui. </i>". These lines put each sign back against the
        ' tag.
        TXT = TXT.Replace(", </", ",</")
        TXT = TXT.Replace("; </", ";</")
        TXT = TXT.Replace("! </", "!</")
        TXT = TXT.Replace("? </", "?</")
        TXT = TXT.Replace(": </", ":</")
        ' Enlève les espaces de fin de ligne (un par un)
        TXT = TXT.Replace(": " & vbLf, ":" & vbLf)
        ' Removes the trailing space that the earlier rules leave after punctuation at a line end.
        ' Each sign needs its own call because Replace takes a literal string.
        TXT = TXT.Replace(", " & vbLf, "," & vbLf)
        TXT = TXT.Replace("; " & vbLf, ";" & vbLf)
        TXT = TXT.Replace(". " & vbLf, "." & vbLf)
        TXT = TXT.Replace("? " & vbLf, "?" & vbLf)
        TXT = TXT.Replace("! " & vbLf, "!" & vbLf)
        ' Abréviations avec points
        For I = 1 To 2 ' Passages
            ' Only ASCII capitals A to Z count as initials here. The four-letter pattern runs
            ' before the three- and two-letter ones, so "A. B. C. D." is rejoined as one unit
            ' rather than as two pairs. Each pattern is applied twice.
            TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "([A-Z])\. ([A-Z])\. ([A-Z])\. ([A-Z])\.", "$1.$2.$3.$4.")
        Next I
        For I = 1 To 2 ' Passages
            TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "([A-Z])\. ([A-Z])\. ([A-Z])\.", "$1.$2.$3.")
        Next I
        For I = 1 To 2 ' Passages
            TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "([A-Z])\. ([A-Z])\.", "$1.$2.")
        Next I
        ' When the rejoin loop above pulled a ? or ! against the final period of initials, this
        ' puts the French space back. For example, "A.B.?" becomes "A. B. ?" after the period
        ' rule, then "A. B.?" after the rejoin loop, "A.B.?" after the two-letter pattern, and
        ' "A.B. ?" here.
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "([A-Z])\.([A-Z])\.([?!])", "$1.$2. $3")
        ' Enlève les points dans les suspensions
        TXT = TXT.Replace("... .", "...")
        ' The box is written only once, here. The line above drops a period left behind when four
        ' periods were spaced and then partly rejoined, so "... ." becomes "...".
        Frm1.RTB.Text = TXT
    End Sub

    ''' <summary>
    ''' Works in two phases on Frm1.RTB. A silent phase rejoins numbers split by spaces around
    ''' digits, h, %, commas and dashes, and it turns a point between digits into a comma. An
    ''' interactive phase then scans with a fixed order of regexes: digit,digit,digit lists,
    ''' decimals, then digit runs from twelve digits down to two. It stops at each candidate for the
    ''' user's choice. Each edit replaces only the matched span, while later matches of the same
    ''' pass still come from that pass's snapshot of the text.
    ''' </summary>
    Friend Sub EspacesNb()
        ' The tab switch comes before the AnnulerCorr test, so the number tab is shown even when
        ' the method then leaves at once.
        Frm1.TabControl.SelectedTab = Frm1.CorrSA

        ' This entry check is the only place AnnulerCorr is read; once the passes start,
        ' cancelling goes through NbCancel.
        If AnnulerCorr Then Exit Sub

        Dim Rech As String 'Chaine à rechercher
        Dim Rx As System.Text.RegularExpressions.Regex 'Variable pour l'expression rationelle à définir
        Dim Mt As System.Text.RegularExpressions.Match 'Variable qui va contenir le résultat de la recherche
        Dim TXT, Texte, RempTrouvé As String
        Dim Trouvé, GROS As Boolean

        Frm1.NB.Enabled = True
        Frm1.NB.Text = "Correction des nombres"

        ' INITIAUX -------------------------
        TXT = Frm1.RTB.Text
        ' Réagrège les nombres avec des espaces avant et après
        While System.Text.RegularExpressions.Regex.IsMatch(TXT, "\d \d")
            ' Regex.Replace skips overlapping candidates, so "1 2 3" becomes "12 3" in one call
            ' because the 2 was consumed by the first match. The loop repeats until no
            ' digit-space-digit remains, turning "1 000 000" into "1000000" so the grouping passes
            ' below can offer their own layout.
            TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d) (\d)", "$1$2")
        End While
        ' Présence d'un h
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d) h([\s\d.,])", "$1h$2")
        ' Together with the line above, "5 h 30" becomes "5h 30" and then "5h30". The first regex
        ' needs a space, digit, point or comma after the h, so a word that starts with h after a
        ' number is left alone.
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "([\s\d])h (\d)", "$1h$2")
        ' Présence d'un % avec un espace
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d) %", "$1%")
        ' The text pass put a space after every comma and period, so "3,5" arrives as "3, 5". As
        ' with spaced digits, each Replace skips overlaps: "1, 2, 3" gives "1,2, 3". The loop
        ' therefore runs until none remain, and the list ends as "1,2,3", which the first
        ' interactive pass offers to space out again.
        While System.Text.RegularExpressions.Regex.IsMatch(TXT, "(\d)([,.]) (\d)")
            'Réagrège les \d, \d fragmentés
            TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d)([,.]) (\d)", "$1$2$3")
        End While
        ' Présence d'un tiret après un nombre (une voiture -65 années) ou avant pour plage horaire
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d) --(\d)", "$1--$2")
        ' A dash that touches a number on one side is pulled against both numbers: "10 -20" and
        ' "10- 20" both give "10-20", and the double-dash lines do the same for "--".
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d)-- (\d)", "$1--$2")
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d) -(\d)", "$1-$2")
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d)- (\d)", "$1-$2")
        ' Transforme les points entre chiffres en virgules
        TXT = System.Text.RegularExpressions.Regex.Replace(TXT, "(\d)\.(?=\d)", "$1,")
        ' The regex above uses a lookahead so the second digit stays available for the next match:
        ' "1.2.3" becomes "1,2,3" in one call. The box is written here because the counts below
        ' read Frm1.RTB.Text, not TXT.
        Frm1.RTB.Text = TXT
        ' Across this method, Coche3.gif goes on the preselected choice, Coche1.gif on the other
        ' offered choices and Coche4.gif on disabled or idle ones. The Valider pictures on NB_OK
        ' follow the same numbering, with Valider2.gif shown right after each answer.
        MesImages(Frm1.NB_Annuler, "QuitterNb1.gif")
        MesImages(Frm1.NB_OK, "Valider1.gif")
        MesImages(Frm1.NB1, "Coche1.gif")
        MesImages(Frm1.NB2, "Coche1.gif")
        MesImages(Frm1.NB3, "Coche1.gif")

        ' Nombre de corrections possibles pour la barre de progression
        Dim NbCh1, NbCh2, Nb12, Nb11, Nb10, Nb09, Nb08, Nb07, Nb06, Nb05, Nb04, Nb03, Nb02 As Integer
        ' These counts only size BarNB, and no pass reads them. Every loop below guards its
        ' increment against Maximum, so a low estimate just fills the bar early and a high one
        ' leaves it short.
        NbCh1 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "(\d),(\d),(\d)").Count
        ' Uses the same pattern and options as the Ch2 pass, so this count matches that pass's
        ' candidates.
        NbCh2 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "(([^:]....)|(: ...))(\d),(\d)", System.Text.RegularExpressions.RegexOptions.Singleline Or System.Text.RegularExpressions.RegexOptions.RightToLeft).Count
        ' Unlike the search patterns, these counts require whitespace before the digits and
        ' whitespace, a point or a comma after them. The counts are weighted by 4 for ten to
        ' twelve digits, 3 for seven to nine and 2 for six.
        Nb12 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "\s\d\d\d\d\d\d\d\d\d\d\d\d[\s.,]").Count * 4
        Nb11 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "\s\d\d\d\d\d\d\d\d\d\d\d[\s.,]").Count * 4
        Nb10 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "\s\d\d\d\d\d\d\d\d\d\d[\s.,]").Count * 4
        Nb09 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "\s\d\d\d\d\d\d\d\d\d[\s.,]").Count * 3
        Nb08 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "\s\d\d\d\d\d\d\d\d[\s.,]").Count * 3
        Nb07 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "\s\d\d\d\d\d\d\d[\s.,]").Count * 3
        Nb06 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "\s\d\d\d\d\d\d[\s.,]").Count * 2
        Nb05 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "\s\d\d\d\d\d[\s.,]").Count
        ' Nb04 and Nb03 reuse the Chext04 and Chext02 patterns exactly, so these two counts line
        ' up with their passes.
        Nb04 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "[^\n](\n| |,)(\d)(\d\d\d)").Count
        Nb03 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "(([^:].[^\n](\n| |,))|(: ..))(\d\d\d)([\s.,])").Count
        Nb02 = System.Text.RegularExpressions.Regex.Matches(Frm1.RTB.Text, "\s\d\d[\s.,]").Count
        ' The 3- and 2-digit counts are added only when the run's NB23 setting (PC.OPTION.NB23, or
        ' PLAT.OPTION.NB23 for the player) reads OUI. The search loop
        ' stops before the 3-digit pass when it reads NON.
        If BdR.LireParametreDansRegistre(If(ACT_PLATINE, "PLAT", "PC") & ".OPTION.NB23") = "OUI" Then
            Frm1.BarNB.Maximum = NbCh1 + NbCh2 + Nb12 + Nb11 + Nb10 + Nb09 + Nb08 + Nb07 + Nb06 + Nb05 + Nb04 + Nb03 + Nb02
        Else
            Frm1.BarNB.Maximum = NbCh1 + NbCh2 + Nb12 + Nb11 + Nb10 + Nb09 + Nb08 + Nb07 + Nb06 + Nb05 + Nb04
        End If

        ' STANDARD
        Dim Ch1 As String = "(\d),(\d),(\d)"
        ' Ch2 targets digit, comma, digit pairs that are not inside a subtitle timing. Both
        ' alternatives are exactly five characters long, so the character five places before the
        ' first digit must not be a colon unless a space follows it. In 00:01:02,345 that
        ' character is the colon after 00, so the millisecond comma is never offered. A pair with
        ' fewer than five characters before it is not matched either.
        Dim Ch2 As String = "(([^:]....)|(: ...))(\d),(\d)" ' Gros 2
        ' Correction des faux externes
        Dim Chext12 As String = "(\d\d\d)(\d\d\d)(\d\d\d)(\d\d\d)"
        Dim Chext11 As String = "(\d\d)(\d\d\d)(\d\d\d)(\d\d\d)"
        Dim Chext10 As String = "(\d)(\d\d\d)(\d\d\d)(\d\d\d)"
        Dim Chext09 As String = "(\d\d\d)(\d\d\d)(\d\d\d)"
        Dim Chext08 As String = "(\d\d)(\d\d\d)(\d\d\d)"
        Dim Chext07 As String = "(\d)(\d\d\d)(\d\d\d)"
        Dim Chext06 As String = "(\d\d\d)(\d\d\d)"  ' Petit 2
        Dim Chext05 As String = "(\d\d)(\d\d\d)"    '  "
        ' Chext04 includes the character before the number and its separator (line feed, space or
        ' comma), so the four digits start at Mt.Index + 2, and the Find and edit offsets for this
        ' pass add 2. Because that character cannot be a line feed, a four-digit line right after
        ' an empty line is never matched. That is where the counters of the subtitle blocks
        ' handled by EspacesTexte sit.
        Dim Chext04 As String = "[^\n](\n| |,)(\d)(\d\d\d)"
        ' Chext03 is a four-digit integer part followed by a comma, as in 1234,56 after the silent
        ' phase. It runs as the second IDc 4 pass, and its digits start at Mt.Index itself.
        Dim Chext03 As String = "(\d)(\d\d\d),"     '  "
        ' Chext02 puts four characters before the three digits: a non-colon, any character, a
        ' character that is not a line feed, then a line feed, space or comma, or else ": " and
        ' two characters. The digits therefore start at Mt.Index + 4 and the trailing character
        ' sits at Mt.Index + 7. In the milliseconds of 00:01:02,345 those four characters are
        ' ":02,", so the timing is skipped.
        Dim Chext02 As String = "(([^:].[^\n](\n| |,))|(: ..))(\d\d\d)([\s.,])" ' Petit 2
        ' Chext01 keeps the whitespace before the digits and the character after them, so every
        ' match is four characters long. The IDc 2 pass rebuilds its replacement from both ends to
        ' keep those characters.
        Dim Chext01 As String = "(\s)(\d\d)([\s.,])"

        ' ------------------------------- CORRECTIONS DANS CHAINES -----
        Texte = Frm1.RTB.Text
        ' NbCancel is reset before any pass. From here on, each match tests it right after
        ' DoEvents and again after the wait, so a cancel is seen either while the bar advances or
        ' once the user has answered.
        NbCancel = False
        ' RightToLeft makes Match and NextMatch walk from the end of the text toward the start.
        ' Each accepted choice rewrites the box only from Mt.Index rightwards, so the next match
        ' lies further left in the unchanged snapshot Texte and still has a valid index in the
        ' edited box.
        Rx = New System.Text.RegularExpressions.Regex(Ch1, System.Text.RegularExpressions.RegexOptions.RightToLeft)
        Mt = Rx.Match(Texte)
        Frm1.NB.Text = "Correction des nombres à virgule"
        Frm1.ToolTip1.SetToolTip(Frm1.NB1, "1, 2, 3 partez !")
        Frm1.ToolTip1.SetToolTip(Frm1.NB2, "")
        Frm1.ToolTip1.SetToolTip(Frm1.NB3, "")
        ' ---------------------------------------------
        While Mt.Success ' Pour chaque match du RTB
            ' All choices are disabled before DoEvents runs, so the messages it pumps cannot act
            ' on the choice buttons before the new match is shown.
            Frm1.Lab_NB1.Text = ""
            Frm1.Lab_NB2.Text = ""
            Frm1.Lab_NB3.Text = ""
            Frm1.NB1.Enabled = False
            Frm1.NB2.Enabled = False
            Frm1.NB3.Enabled = False
            Frm1.Lab_NB1.Enabled = False
            Frm1.Lab_NB2.Enabled = False
            Frm1.Lab_NB3.Enabled = False
            Frm1.NB_OK.Enabled = False
            MesImages(Frm1.NB_OK, "Valider4.gif")
            MesImages(Frm1.NB1, "Coche4.gif")
            MesImages(Frm1.NB2, "Coche4.gif")
            MesImages(Frm1.NB3, "Coche4.gif")
            ' Maximum is only an estimate, and setting a ProgressBar Value above Maximum throws,
            ' so the increment stops once the bar is full.
            If Frm1.BarNB.Value < Frm1.BarNB.Maximum Then Frm1.BarNB.Value += 1
            Frm1.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            ' This cleanup block recurs at every early exit. It clears the ACT_NB flags, labels
            ' and tooltips, zeroes the bar, disables NB and clears MonDrapeau, and it must stay in
            ' step with the other exits so the panel ends in the same idle state.
            If NbCancel = True Then
                ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                Frm1.Lab_NB1.Text = ""
                Frm1.Lab_NB2.Text = ""
                Frm1.Lab_NB3.Text = ""
                Frm1.Cursor = Cursors.Default
                Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                Frm1.ToolTip1.SetToolTip(Frm1.NB1, "")
                Frm1.ToolTip1.SetToolTip(Frm1.NB2, "")
                Frm1.ToolTip1.SetToolTip(Frm1.NB3, "")
                Frm1.BarNB.Value = 0
                Frm1.NB_OK.Enabled = True
                Frm1.NB_Annuler.Enabled = True
                Frm1.NB.Enabled = False
                Frm1.NB.Text = ""
                MesImages(Frm1.NB1, "Coche4.gif")
                MesImages(Frm1.NB2, "Coche4.gif")
                MesImages(Frm1.NB3, "Coche4.gif")
                MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                MesImages(Frm1.NB_OK, "Valider4.gif")
                MonDrapeau = False
                Exit Sub
            End If
            ' Trouvé is never set to True in the two comma passes, so every match there is
            ' offered; the flag only matters in the digit-run loop below.
            Trouvé = False
            If Trouvé = False Then

                Dim LEFT As System.Text.RegularExpressions.Group = Mt.Groups(1)
                Dim SEP As System.Text.RegularExpressions.Group = Mt.Groups(2)
                Dim RIGHT As System.Text.RegularExpressions.Group = Mt.Groups(3)

                ' NB1 adds a space after each comma, NB2 uses periods with spaces and NB3 keeps
                ' the match, with NB1 preselected. For example, 1,2,3 is offered as "1, 2, 3", "1.
                ' 2. 3" or "1,2,3".
                Frm1.Lab_NB1.Text = Trim(LEFT.ToString & ", " & SEP.ToString & ", " & RIGHT.ToString)
                Frm1.Lab_NB2.Text = Trim(LEFT.ToString & ". " & SEP.ToString & ". " & RIGHT.ToString)
                Frm1.Lab_NB3.Text = Mt.ToString
                ' Match trouvé dans le RTB
                Frm1.RTB.Find(Mt.ToString, Mt.Index, RichTextBoxFinds.None)
                ' Propose les remplacements
                ACT_NB1 = True : ACT_NB2 = False : ACT_NB3 = False
                MesImages(Frm1.NB1, "Coche3.gif")
                MesImages(Frm1.NB2, "Coche1.gif")
                MesImages(Frm1.NB3, "Coche1.gif")
                Frm1.NB1.Enabled = True
                Frm1.NB2.Enabled = True
                Frm1.NB3.Enabled = True
                Frm1.Lab_NB1.Enabled = True
                Frm1.Lab_NB2.Enabled = True
                Frm1.Lab_NB3.Enabled = True
                Frm1.NB_OK.Enabled = True
                MesImages(Frm1.NB_OK, "Valider1.gif")
                ' PAUSE is raised before the timer starts, and the loop below leaves only when
                ' PAUSE turns False. Nothing in this method clears it, and DoEvents keeps the
                ' form's messages flowing while it waits. The ACT_NB flags as they stand after the
                ' wait decide the replacement.
                PAUSE = True
                Frm1.Cursor = Cursors.Default
                ' Déclenche le timer pour laisser la main à Windows
                Frm1.Timer1.Start()
                Do While PAUSE = True
                    System.Windows.Forms.Application.DoEvents()
                Loop
                Frm1.Timer1.Stop()
                MesImages(Frm1.NB_OK, "Valider2.gif")
                ' Remet au RTB le focus
                Frm1.RTB.Focus()
                ' A cancel given during the wait is checked before any edit, so the current match
                ' is left as it was.
                If NbCancel = True Then
                    ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                    Frm1.Lab_NB1.Text = ""
                    Frm1.Lab_NB2.Text = ""
                    Frm1.Lab_NB3.Text = ""
                    Frm1.Cursor = Cursors.Default
                    Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB1, "")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB2, "")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB3, "")
                    Frm1.BarNB.Value = 0
                    Frm1.NB_OK.Enabled = True
                    Frm1.NB_Annuler.Enabled = True
                    Frm1.NB.Enabled = False
                    Frm1.NB.Text = ""
                    MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                    MesImages(Frm1.NB_OK, "Valider4.gif")
                    MesImages(Frm1.NB1, "Coche4.gif")
                    MesImages(Frm1.NB2, "Coche4.gif")
                    MesImages(Frm1.NB3, "Coche4.gif")
                    MonDrapeau = False
                    Exit Sub
                End If
                ' When several ACT_NB flags are set, the last test wins: NB3 over NB2 over NB1.
                RempTrouvé = Nothing
                If ACT_NB1 = True Then RempTrouvé = Frm1.Lab_NB1.Text
                If ACT_NB2 = True Then RempTrouvé = Frm1.Lab_NB2.Text
                If ACT_NB3 = True Then RempTrouvé = Frm1.Lab_NB3.Text
                ' VB's Replace with a Start argument returns only the part of the string from
                ' Start onward, so the untouched prefix is put back in front. Start is Mt.Index +
                ' 1 because Replace counts from 1 while Mt.Index counts from 0, and Count 1 limits
                ' the edit to the match itself. For "x1,2,3y" with Mt.Index 1, the prefix is "x"
                ' and Replace yields "1, 2, 3y".
                Frm1.RTB.Text = Frm1.RTB.Text.Substring(0, Mt.Index) & Replace(Frm1.RTB.Text, Mt.ToString, RempTrouvé, Mt.Index + 1, 1)
            End If
            ' NextMatch continues in the snapshot Texte, not in the edited box, so a replacement
            ' never creates new matches for this pass.
            Mt = Mt.NextMatch
        End While
        ' Gros 2
        ' ----------------------
        Texte = Frm1.RTB.Text
        ' Singleline lets the five context characters of Ch2 cross a line break, so a decimal near
        ' the start of a line is still matched when the text before it is long enough.
        Rx = New System.Text.RegularExpressions.Regex(Ch2, System.Text.RegularExpressions.RegexOptions.Singleline Or System.Text.RegularExpressions.RegexOptions.RightToLeft)
        Mt = Rx.Match(Texte)
        Frm1.NB.Text = "Correction des nombres à virgule"
        Frm1.ToolTip1.SetToolTip(Frm1.NB1, "1, 2, 3 partez !")
        Frm1.ToolTip1.SetToolTip(Frm1.NB2, "Fin de phrase...")
        Frm1.ToolTip1.SetToolTip(Frm1.NB3, "Pas de modification : nombre à virgule.")
        ' ---------------------------------------------
        While Mt.Success ' Pour chaque match du RTB
            Frm1.Lab_NB1.Text = ""
            Frm1.Lab_NB2.Text = ""
            Frm1.Lab_NB3.Text = ""
            Frm1.NB1.Enabled = False
            Frm1.NB2.Enabled = False
            Frm1.NB3.Enabled = False
            Frm1.Lab_NB1.Enabled = False
            Frm1.Lab_NB2.Enabled = False
            Frm1.Lab_NB3.Enabled = False
            Frm1.NB_OK.Enabled = False
            MesImages(Frm1.NB_OK, "Valider4.gif")
            MesImages(Frm1.NB1, "Coche4.gif")
            MesImages(Frm1.NB2, "Coche4.gif")
            MesImages(Frm1.NB3, "Coche4.gif")
            If Frm1.BarNB.Value < Frm1.BarNB.Maximum Then Frm1.BarNB.Value += 1
            Frm1.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            If NbCancel = True Then
                ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                Frm1.Lab_NB1.Text = ""
                Frm1.Lab_NB2.Text = ""
                Frm1.Lab_NB3.Text = ""
                Frm1.Cursor = Cursors.Default
                Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                Frm1.ToolTip1.SetToolTip(Frm1.NB1, "")
                Frm1.ToolTip1.SetToolTip(Frm1.NB2, "")
                Frm1.ToolTip1.SetToolTip(Frm1.NB3, "")
                Frm1.BarNB.Value = 0
                Frm1.NB_OK.Enabled = True
                Frm1.NB_Annuler.Enabled = True
                Frm1.NB.Enabled = False
                Frm1.NB.Text = ""
                MesImages(Frm1.NB1, "Coche4.gif")
                MesImages(Frm1.NB2, "Coche4.gif")
                MesImages(Frm1.NB3, "Coche4.gif")
                MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                MesImages(Frm1.NB_OK, "Valider4.gif")
                MonDrapeau = False
                Exit Sub
            End If
            Trouvé = False
            If Trouvé = False Then

                Dim LEFT As System.Text.RegularExpressions.Group = Mt.Groups(4)
                Dim RIGHT As System.Text.RegularExpressions.Group = Mt.Groups(5)

                ' Only groups 4 and 5 go into the offer; the five context characters stay out of
                ' it and out of the edit. For "le prix 3,5" the match is "prix 3,5", and the
                ' offers are "3, 5", "3. 5" and "3,5".
                Frm1.Lab_NB1.Text = Trim(LEFT.ToString & ", " & RIGHT.ToString)
                Frm1.Lab_NB2.Text = Trim(LEFT.ToString & ". " & RIGHT.ToString)
                Frm1.Lab_NB3.Text = Microsoft.VisualBasic.Right(Mt.ToString, 3)
                ' Match trouvé dans le RTB
                Dim MTL As Integer = Mt.ToString.Length
                ' The last three characters of the match are the digit, comma and digit, so
                ' Mt.Index + MTL - 3 is where the decimal starts. The edit below uses the same
                ' spot, plus one for Replace's 1-based Start.
                Frm1.RTB.Find(Microsoft.VisualBasic.Right(Mt.ToString, 3), Mt.Index + MTL - 3, RichTextBoxFinds.None)
                ' Propose les remplacements
                ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = True
                ' Unlike the list pass, NB3, which leaves the decimal as written, is preselected
                ' here.
                MesImages(Frm1.NB1, "Coche1.gif")
                MesImages(Frm1.NB2, "Coche1.gif")
                MesImages(Frm1.NB3, "Coche3.gif")
                Frm1.NB1.Enabled = True
                Frm1.NB2.Enabled = True
                Frm1.NB3.Enabled = True
                Frm1.Lab_NB1.Enabled = True
                Frm1.Lab_NB2.Enabled = True
                Frm1.Lab_NB3.Enabled = True
                Frm1.NB_OK.Enabled = True
                MesImages(Frm1.NB_OK, "Valider1.gif")
                PAUSE = True
                Frm1.Cursor = Cursors.Default
                ' Déclenche le timer pour laisser la main à Windows
                Frm1.Timer1.Start()
                Do While PAUSE = True
                    System.Windows.Forms.Application.DoEvents()
                Loop
                Frm1.Timer1.Stop()
                MesImages(Frm1.NB_OK, "Valider2.gif")
                ' Remet au RTB le focus
                Frm1.RTB.Focus()
                If NbCancel = True Then
                    ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                    Frm1.Lab_NB1.Text = ""
                    Frm1.Lab_NB2.Text = ""
                    Frm1.Lab_NB3.Text = ""
                    Frm1.Cursor = Cursors.Default
                    Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB1, "")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB2, "")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB3, "")
                    Frm1.BarNB.Value = 0
                    Frm1.NB_OK.Enabled = True
                    Frm1.NB_Annuler.Enabled = True
                    Frm1.NB.Enabled = False
                    Frm1.NB.Text = ""
                    MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                    MesImages(Frm1.NB_OK, "Valider4.gif")
                    MesImages(Frm1.NB1, "Coche4.gif")
                    MesImages(Frm1.NB2, "Coche4.gif")
                    MesImages(Frm1.NB3, "Coche4.gif")
                    MonDrapeau = False
                    Exit Sub
                End If
                RempTrouvé = Nothing
                If ACT_NB1 = True Then RempTrouvé = Frm1.Lab_NB1.Text
                If ACT_NB2 = True Then RempTrouvé = Frm1.Lab_NB2.Text
                If ACT_NB3 = True Then RempTrouvé = Frm1.Lab_NB3.Text
                Frm1.RTB.Text = Frm1.RTB.Text.Substring(0, Mt.Index + MTL - 3) & _
                    Replace(Frm1.RTB.Text, Microsoft.VisualBasic.Right(Mt.ToString, 3), RempTrouvé, Mt.Index + MTL - 2, 1)
                ' Id Suivant
            End If
            Mt = Mt.NextMatch
        End While
        ' Pour chaque chaine à remplacer standard
        Frm1.ToolTip1.SetToolTip(Frm1.NB3, "Format libre")
        ' ---------------------------------------------
        Dim FormatDate, GrosChStandard As Boolean ' Gros chiffres a partir de Quatre
        ' GrosChStandard and FormatDate drive the double visit of IDc 4. The first visit uses
        ' Chext04 and sets GrosChStandard; the second uses Chext03 and sets FormatDate, which then
        ' stays True for the rest of the loop.
        GrosChStandard = False
        FormatDate = False
        For IDc = 12 To 2 Step -1
            ' Raising IDc after Next has lowered it repeats a step. IDc 4 runs, Next gives 3, and
            ' this line brings it back to 4. Case 4 then switches to Chext03 and clears
            ' GrosChStandard, and the following Next gives 3 for good. Every other value runs
            ' once, from 12 down to 2.
            If GrosChStandard = True Then IDc += 1
            Select Case IDc
                Case 12
                    Rech = Chext12
                    Frm1.NB.Text = "Correction des nombres à douze chiffres"
                Case 11
                    Rech = Chext11
                    Frm1.NB.Text = "Correction des nombres à onze chiffres"
                Case 10
                    Rech = Chext10
                    Frm1.NB.Text = "Correction des nombres à dix chiffres"
                Case 9
                    Rech = Chext09
                    Frm1.NB.Text = "Correction des nombres à neuf chiffres"
                Case 8
                    Rech = Chext08
                    Frm1.NB.Text = "Correction des nombres à huit chiffres"
                Case 7
                    Rech = Chext07
                    Frm1.NB.Text = "Correction des nombres à sept chiffres"
                Case 6
                    Rech = Chext06
                    Frm1.NB.Text = "Correction des nombres à six chiffres"
                Case 5
                    Rech = Chext05
                    Frm1.NB.Text = "Correction des nombres à cinq chiffres"
                Case 4
                    Frm1.NB.Text = "Correction des nombres à quatre chiffres"
                    If GrosChStandard = False Then
                        Rech = Chext04
                        GrosChStandard = True
                    Else
                        Rech = Chext03
                        GrosChStandard = False
                        FormatDate = True
                    End If
                Case 3
                    ' Only a returned NON ends the method here. Any other value lets both short
                    ' passes run, while the bar counted them only for OUI.
                    If BdR.LireParametreDansRegistre(If(ACT_PLATINE, "PLAT", "PC") & ".OPTION.NB23") = "NON" Then
                        ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                        Frm1.Lab_NB1.Text = ""
                        Frm1.Lab_NB2.Text = ""
                        Frm1.Lab_NB3.Text = ""
                        Frm1.Cursor = Cursors.Default
                        Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                        Frm1.ToolTip1.SetToolTip(Frm1.NB1, "")
                        Frm1.ToolTip1.SetToolTip(Frm1.NB2, "")
                        Frm1.ToolTip1.SetToolTip(Frm1.NB3, "")
                        Frm1.BarNB.Value = 0
                        Frm1.NB_OK.Enabled = True
                        Frm1.NB_Annuler.Enabled = True
                        Frm1.NB.Enabled = False
                        Frm1.NB.Text = ""
                        MesImages(Frm1.NB1, "Coche4.gif")
                        MesImages(Frm1.NB2, "Coche4.gif")
                        MesImages(Frm1.NB3, "Coche4.gif")
                        MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                        MesImages(Frm1.NB_OK, "Valider4.gif")
                        MonDrapeau = False
                        Exit Sub
                    End If
                    Rech = Chext02
                    Frm1.NB.Text = "Correction des nombres à trois chiffres"
                Case 2
                    Rech = Chext01
                    Frm1.NB.Text = "Correction des nombres à deux chiffres"
            End Select
            Select Case IDc
                Case 5 To 12
                    ' The NB1 and NB2 tooltips describe what each choice holds for the current
                    ' pass; NB3 keeps the "Format libre" tooltip set before the loop.
                    Frm1.ToolTip1.SetToolTip(Frm1.NB1, "Pas de modification")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB2, "Format nombre")
                Case 4
                    Frm1.ToolTip1.SetToolTip(Frm1.NB1, "Format date")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB2, "Format nombre")
                Case 3
                    Frm1.ToolTip1.SetToolTip(Frm1.NB1, "Pas de modification")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB2, "Format 1 2 3 partez !")
                Case 2
                    Frm1.ToolTip1.SetToolTip(Frm1.NB1, "Pas de modification")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB2, "Format 1 2 partez !")
            End Select
            ' ------------------------------- CORRECTIONS DANS CHAINES -----
            Texte = Frm1.RTB.Text
            ' Each pass rereads the box, so it sees the edits made by the longer passes: a number
            ' already spaced as 1 234 567 no longer forms a seven-digit run.
            Rx = New System.Text.RegularExpressions.Regex(Rech, System.Text.RegularExpressions.RegexOptions.RightToLeft)
            Mt = Rx.Match(Texte)
            ' ---------------------------------------------
            While Mt.Success ' Pour chaque match du RTB
                Frm1.Lab_NB1.Text = ""
                Frm1.Lab_NB2.Text = ""
                Frm1.Lab_NB3.Text = ""
                Frm1.NB1.Enabled = False
                Frm1.NB2.Enabled = False
                Frm1.NB3.Enabled = False
                Frm1.Lab_NB1.Enabled = False
                Frm1.Lab_NB2.Enabled = False
                Frm1.Lab_NB3.Enabled = False
                Frm1.NB_OK.Enabled = False
                MesImages(Frm1.NB_OK, "Valider4.gif")
                MesImages(Frm1.NB1, "Coche4.gif")
                MesImages(Frm1.NB2, "Coche4.gif")
                MesImages(Frm1.NB3, "Coche4.gif")
                If Frm1.BarNB.Value < Frm1.BarNB.Maximum Then Frm1.BarNB.Value += 1
                Frm1.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                If NbCancel = True Then
                    ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                    Frm1.Lab_NB1.Text = ""
                    Frm1.Lab_NB2.Text = ""
                    Frm1.Lab_NB3.Text = ""
                    Frm1.Cursor = Cursors.Default
                    Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB1, "")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB2, "")
                    Frm1.ToolTip1.SetToolTip(Frm1.NB3, "")
                    Frm1.BarNB.Value = 0
                    Frm1.NB_OK.Enabled = True
                    Frm1.NB_Annuler.Enabled = True
                    Frm1.NB.Enabled = False
                    Frm1.NB.Text = ""
                    MesImages(Frm1.NB1, "Coche4.gif")
                    MesImages(Frm1.NB2, "Coche4.gif")
                    MesImages(Frm1.NB3, "Coche4.gif")
                    MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                    MesImages(Frm1.NB_OK, "Valider4.gif")
                    MonDrapeau = False
                    Exit Sub
                End If
                Trouvé = False
                ' Trouvé marks a match to skip. The neighbour tests read characters just outside
                ' the match, and at the very start or end of the text Substring throws. The empty
                ' Catch swallows that, and Trouvé keeps whatever value the tests before the throw
                ' had set.
                Try
                    Select Case IDc
                        Case 5 To 12
                            ' Asc values 48 to 57 are the digits 0 to 9. A run of this pass's
                            ' length that touches another digit belongs to a longer number that an
                            ' earlier pass has already offered, so it is skipped.
                            If Asc(Frm1.RTB.Text.Substring(Mt.Index - 1, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index - 1, 1)) <= 57 Then
                                Trouvé = True
                            End If
                            If Asc(Frm1.RTB.Text.Substring(Mt.Index + Mt.Length, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index + Mt.Length, 1)) <= 57 Then
                                Trouvé = True
                            End If
                            ' A digit one space away on either side, as in "1 23456", marks the
                            ' run as one block of a spaced number, so it is skipped too.
                            If Frm1.RTB.Text.Substring(Mt.Index - 1, 1) = " " AndAlso (Asc(Frm1.RTB.Text.Substring(Mt.Index - 2, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index - 2, 1)) <= 57) Then
                                Trouvé = True
                            End If
                            If Frm1.RTB.Text.Substring(Mt.Index + Mt.Length, 1) = " " Then
                                If Asc(Frm1.RTB.Text.Substring(Mt.Index + Mt.Length + 1, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index + Mt.Length + 1, 1)) <= 57 Then
                                    Trouvé = True
                                End If
                            End If
                        Case 4
                            ' For Chext04 the character before the separator is at Mt.Index and
                            ' the separator at Mt.Index + 1. "5 1998" is skipped because a digit
                            ' sits one space before the run. A digit directly before the run
                            ' cannot occur, since the separator always sits there.
                            If FormatDate = False Then
                                If Asc(Frm1.RTB.Text.Substring(Mt.Index + Mt.Length, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index + Mt.Length, 1)) <= 57 Then
                                    Trouvé = True
                                End If
                                If Frm1.RTB.Text.Substring(Mt.Index + 1, 1) = " " AndAlso (Asc(Frm1.RTB.Text.Substring(Mt.Index, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index, 1)) <= 57) Then
                                    Trouvé = True
                                End If
                                If Frm1.RTB.Text.Substring(Mt.Index + Mt.Length, 1) = " " Then
                                    If Asc(Frm1.RTB.Text.Substring(Mt.Index + Mt.Length + 1, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index + Mt.Length + 1, 1)) <= 57 Then
                                        Trouvé = True
                                    End If
                                End If
                            Else
                                ' For Chext03 the match starts on the first digit, so the
                                ' left-hand tests look at Mt.Index - 1 and Mt.Index - 2 as in the
                                ' longer passes. The match ends on its comma, and a space or line
                                ' feed after it causes a skip. So "1998, puis" is skipped, and
                                ' only a comma directly followed by another character, as in
                                ' "1234,56", is offered.
                                If Asc(Frm1.RTB.Text.Substring(Mt.Index - 1, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index - 1, 1)) <= 57 Then
                                    Trouvé = True
                                End If
                                If Frm1.RTB.Text.Substring(Mt.Index - 1, 1) = " " AndAlso (Asc(Frm1.RTB.Text.Substring(Mt.Index - 2, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index - 2, 1)) <= 57) Then
                                    Trouvé = True
                                End If
                                If Frm1.RTB.Text.Substring(Mt.Index + Mt.Length, 1) = " " Or Frm1.RTB.Text.Substring(Mt.Index + Mt.Length, 1) = vbLf Then
                                    Trouvé = True
                                End If
                            End If
                        ' Mt.Index + 2 and + 3 are the last context character and the separator
                        ' before the three digits; Mt.Index + 7 and + 8 are the character after
                        ' them and the next one. A digit one space away on either side marks a
                        ' block of an already spaced number, which is skipped.
                        Case 3
                            ' Exemple 12 : 34 : 56
                            If Frm1.RTB.Text.Substring(Mt.Index + 3, 1) = " " AndAlso (Asc(Frm1.RTB.Text.Substring(Mt.Index + 2, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index + 2, 1)) <= 57) Then
                                Trouvé = True
                            End If
                            If Frm1.RTB.Text.Substring(Mt.Index + 7, 1) = " " Then
                                If Asc(Frm1.RTB.Text.Substring(Mt.Index + 8, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index + 8, 1)) <= 57 Then
                                    Trouvé = True
                                End If
                            End If
                        ' In Chext01, Mt.Index is the leading whitespace and Mt.Index + 3 the
                        ' trailing character. The first two tests skip pairs that have a digit one
                        ' space away. The third skips a two-digit line that is followed by a line
                        ' with digits at + 4 and + 5 and colons at + 6 and + 9. For "\n42\n00:01:"
                        ' those positions read 0, 0, colon and colon.
                        Case 2
                            ' Exemple 07:04
                            If Frm1.RTB.Text.Substring(Mt.Index, 1) = " " AndAlso (Asc(Frm1.RTB.Text.Substring(Mt.Index - 1, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index - 1, 1)) <= 57) Then
                                Trouvé = True
                            End If
                            If Frm1.RTB.Text.Substring(Mt.Index + 3, 1) = " " AndAlso (Asc(Frm1.RTB.Text.Substring(Mt.Index + 4, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index + 4, 1)) <= 57) Then
                                Trouvé = True
                            End If
                            ' Exemple W01:09:00:00
                            ' 01:02:43,854 --> 00:01:05,21
                            If Frm1.RTB.Text.Substring(Mt.Index, 1) = vbLf AndAlso Frm1.RTB.Text.Substring(Mt.Index + 3, 1) = vbLf AndAlso (Asc(Frm1.RTB.Text.Substring(Mt.Index + 4, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index + 4, 1)) <= 57) AndAlso (Asc(Frm1.RTB.Text.Substring(Mt.Index + 5, 1)) >= 48 And Asc(Frm1.RTB.Text.Substring(Mt.Index + 5, 1)) <= 57) AndAlso Frm1.RTB.Text.Substring(Mt.Index + 6, 1) = ":" AndAlso Frm1.RTB.Text.Substring(Mt.Index + 9, 1) = ":" Then
                                Trouvé = True
                            End If
                    End Select
                Catch EX As Exception
                End Try
                ' Only matches that were not skipped reach the offer; a skipped one just advances
                ' the bar and moves on.
                If Trouvé = False Then

                    ' These names follow the group layout of the long patterns. The short passes
                    ' reuse them by position: for Chext04, Sep1 is the first digit and Ext the
                    ' other three; for Chext03, Int and Sep1 are its first digit and its last
                    ' three. For Chext02, Dec holds the three digits, and for Chext01, Int, Sep1
                    ' and Ext are the whitespace, the two digits and the trailing character.
                    Dim Int As System.Text.RegularExpressions.Group = Mt.Groups(1)
                    Dim Sep1 As System.Text.RegularExpressions.Group = Mt.Groups(2)
                    Dim Ext As System.Text.RegularExpressions.Group = Mt.Groups(3)
                    Dim Sep2 As System.Text.RegularExpressions.Group = Mt.Groups(4)
                    Dim Dec As System.Text.RegularExpressions.Group = Mt.Groups(5)
                    Dim Sep3 As System.Text.RegularExpressions.Group = Mt.Groups(6)

                    ' Test si le gros truc est en fait une date
                    GROS = False
                    ' Each check reads the word that ends at Mt.Index, the character just before
                    ' the separator. In "année 1998" Mt.Index is the final e, so Right(Avant, 5)
                    ' is "année". Only the listed spellings match. A hit only changes which choice
                    ' is preselected. Avant has spaces before the text, so a word at its very
                    ' start reads as one after a space.
                    If IDc = 4 And FormatDate = False Then
                        Dim SAV As String
                        Dim Avant As String = Space(8) & Frm1.RTB.Text.Substring(0, Mt.Index + 1)
                        SAV = Microsoft.VisualBasic.Right(Avant, 5)
                        If SAV = "année" Or SAV = "ANNÉE" Or SAV = "ANNEE" Or SAV = "Année" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 9)
                        If SAV = "printemps" Or SAV = "PRINTEMPS" Or SAV = "Printemps" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 3)
                        If SAV = "été" Or SAV = "ÉTÉ" Or SAV = "ETE" Or SAV = "Eté" Or SAV = "Été" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 7)
                        If SAV = "automne" Or SAV = "AUTOMNE" Or SAV = "Automne" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 5)
                        If SAV = "hiver" Or SAV = "HIVER" Or SAV = "Hiver" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 7)
                        If SAV = "janvier" Or SAV = "JANVIER" Or SAV = "Janvier" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 7)
                        If SAV = "février" Or SAV = "FÉVRIER" Or SAV = "FEVRIER" Or SAV = "Février" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 4)
                        If SAV = "mars" Or SAV = "MARS" Or SAV = "Mars" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 5)
                        If SAV = "avril" Or SAV = "AVRIL" Or SAV = "Avril" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 3)
                        If SAV = "mai" Or SAV = "MAI" Or SAV = "Mai" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 4)
                        If SAV = "juin" Or SAV = "JUIN" Or SAV = "Juin" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 7)
                        If SAV = "juillet" Or SAV = "JUILLET" Or SAV = "Juillet" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 4)
                        If SAV = "août" Or SAV = "aout" Or SAV = "AOÛT" Or SAV = "AOUT" Or SAV = "Août" Or SAV = "Aout" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 9)
                        If SAV = "septembre" Or SAV = "SEPTEMBRE" Or SAV = "Septembre" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 7)
                        If SAV = "octobre" Or SAV = "OCTOBRE" Or SAV = "Octobre" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 8)
                        If SAV = "novembre" Or SAV = "NOVEMBRE" Or SAV = "Novembre" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 8)
                        If SAV = "décembre" Or SAV = "DÉCEMBRE" Or SAV = "DECEMBRE" Or SAV = "Décembre" Then GROS = True
                        SAV = Microsoft.VisualBasic.Right(Avant, 3) ' Faut pas compter sur un évènement en 19xx
                        ' Right(Avant, 3) also catches "en" before the number, as in "en 1998".
                        ' The apostrophe and line-feed forms cover "qu'en" and a line that starts
                        ' with "en".
                        If SAV = " en" Or SAV = " EN" Or SAV = "'en" Or SAV = "'EN" Or SAV = vbLf & "en" Or SAV = vbLf & "EN" Or SAV = vbLf & "En" Or SAV = " En" Then GROS = True
                    End If
                    ' FIN TEST
                    '--------------------------------
                    Select Case IDc
                        ' The two-digit pass offers the digits as they are (NB1 and NB3) or split
                        ' by one space (NB2), so " 42 " offers "4 2".
                        Case 2
                            Frm1.Lab_NB1.Text = Trim(Sep1.ToString)
                            If IDc = 3 Then
                                Frm1.Lab_NB2.Text = Mid(Trim(Sep1.ToString), 1, 1) & " " & Mid(Trim(Sep1.ToString), 2, 1) & " " & Mid(Trim(Sep1.ToString), 3, 1)
                            ElseIf IDc = 2 Then
                                Frm1.Lab_NB2.Text = Mid(Trim(Sep1.ToString), 1, 1) & " " & Mid(Trim(Sep1.ToString), 2, 1)
                            End If
                            Frm1.Lab_NB3.Text = Trim(Sep1.ToString)
                        Case 3
                            ' The three-digit pass offers "123" unchanged or spaced digit by digit
                            ' as "1 2 3".
                            Frm1.Lab_NB1.Text = Trim(Dec.ToString)
                            Frm1.Lab_NB2.Text = Mid(Trim(Dec.ToString), 1, 1) & " " & Mid(Trim(Dec.ToString), 2, 1) & " " & Mid(Trim(Dec.ToString), 3, 1)
                            Frm1.Lab_NB3.Text = Trim(Dec.ToString)
                        Case Else
                            ' For IDc 4 the match carries extra characters: two in front for
                            ' Chext04 and the comma at the end for Chext03. The four digits are
                            ' therefore cut from the right or the left end. The longer passes use
                            ' the whole match, which holds only digits.
                            If IDc = 4 Then
                                If FormatDate = False Then
                                    Frm1.Lab_NB1.Text = Microsoft.VisualBasic.Right(Mt.ToString, 4)
                                    Frm1.Lab_NB3.Text = Microsoft.VisualBasic.Right(Mt.ToString, 4)
                                Else
                                    Frm1.Lab_NB1.Text = Microsoft.VisualBasic.Left(Mt.ToString, 4)
                                    Frm1.Lab_NB3.Text = Microsoft.VisualBasic.Left(Mt.ToString, 4)
                                End If
                            Else
                                Frm1.Lab_NB1.Text = Mt.ToString
                                Frm1.Lab_NB3.Text = Mt.ToString
                            End If
                            Select Case IDc
                                Case 10 To 12
                                    ' NB2 joins the digit groups with single spaces: 1234567 gives
                                    ' "1 234 567", 123456789012 gives "123 456 789 012", and for
                                    ' Chext04, 1998 gives "1 998".
                                    Frm1.Lab_NB2.Text = Trim(Int.ToString & " " & Sep1.ToString & " " & Ext.ToString & " " & Sep2.ToString)
                                Case 7 To 9
                                    Frm1.Lab_NB2.Text = Trim(Int.ToString & " " & Sep1.ToString & " " & Ext.ToString)
                                Case 5, 6
                                    Frm1.Lab_NB2.Text = Trim(Int.ToString & " " & Sep1.ToString)
                                Case 4
                                    If FormatDate = False Then
                                        Frm1.Lab_NB2.Text = Trim(Sep1.ToString & " " & Ext.ToString)
                                    Else
                                        Frm1.Lab_NB2.Text = Trim(Int.ToString & " " & Sep1.ToString)
                                    End If
                            End Select
                    End Select
                    ' Match trouvé dans le RTB
                    Select Case IDc
                        ' Each Find starts at the first digit of the candidate, so the selection
                        ' covers only the digits being decided: + 1 past the leading whitespace
                        ' for two digits, + 4 past the context for three, and + 2 for Chext04.
                        Case 2
                            Frm1.RTB.Find(Sep1.ToString, Mt.Index + 1, RichTextBoxFinds.None)
                        Case 3
                            Frm1.RTB.Find(Dec.ToString, Mt.Index + 4, RichTextBoxFinds.None)
                        Case 4
                            If FormatDate = False Then
                                Frm1.RTB.Find(Microsoft.VisualBasic.Right(Mt.ToString, 4), Mt.Index + 2, RichTextBoxFinds.None)
                            Else
                                Frm1.RTB.Find(Microsoft.VisualBasic.Left(Mt.ToString, 4), Mt.Index, RichTextBoxFinds.None)
                            End If

                        Case Else
                            Frm1.RTB.Find(Mt.ToString, Mt.Index, RichTextBoxFinds.None)
                    End Select
                    ' Propose les remplacements
                    If GROS = True Then ' Gros Truc en fait date
                        ' A number that looks like a year preselects NB1, which keeps its four
                        ' digits as written. Two- and three-digit runs also default to leaving the
                        ' digits unchanged, and every other run defaults to the spaced form in
                        ' NB2.
                        ACT_NB1 = True : ACT_NB2 = False : ACT_NB3 = False
                        MesImages(Frm1.NB1, "Coche3.gif")
                        MesImages(Frm1.NB2, "Coche1.gif")
                        MesImages(Frm1.NB3, "Coche1.gif")
                    ElseIf IDc = 2 Or IDc = 3 Then
                        ACT_NB1 = True : ACT_NB2 = False : ACT_NB3 = False
                        MesImages(Frm1.NB1, "Coche3.gif")
                        MesImages(Frm1.NB2, "Coche1.gif")
                        MesImages(Frm1.NB3, "Coche1.gif")
                    Else
                        ACT_NB2 = True : ACT_NB1 = False : ACT_NB3 = False
                        MesImages(Frm1.NB1, "Coche1.gif")
                        MesImages(Frm1.NB2, "Coche3.gif")
                        MesImages(Frm1.NB3, "Coche1.gif")
                    End If
                    Frm1.NB1.Enabled = True
                    Frm1.NB2.Enabled = True
                    Frm1.NB3.Enabled = True
                    Frm1.Lab_NB1.Enabled = True
                    Frm1.Lab_NB2.Enabled = True
                    Frm1.Lab_NB3.Enabled = True
                    Frm1.NB_OK.Enabled = True
                    MesImages(Frm1.NB_OK, "Valider1.gif")
                    PAUSE = True
                    Frm1.Cursor = Cursors.Default
                    ' Déclenche le timer pour laisser la main à Windows
                    Frm1.Timer1.Start()
                    Do While PAUSE = True
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                    Frm1.Timer1.Stop()
                    MesImages(Frm1.NB_OK, "Valider2.gif")
                    ' Remet au RTB le focus
                    Frm1.RTB.Focus()
                    If NbCancel = True Then
                        ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                        Frm1.Lab_NB1.Text = ""
                        Frm1.Lab_NB2.Text = ""
                        Frm1.Lab_NB3.Text = ""
                        Frm1.Cursor = Cursors.Default
                        Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                        Frm1.ToolTip1.SetToolTip(Frm1.NB1, "")
                        Frm1.ToolTip1.SetToolTip(Frm1.NB2, "")
                        Frm1.ToolTip1.SetToolTip(Frm1.NB3, "")
                        Frm1.BarNB.Value = 0
                        Frm1.NB_OK.Enabled = True
                        Frm1.NB_Annuler.Enabled = True
                        Frm1.NB.Enabled = False
                        Frm1.NB.Text = ""
                        MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                        MesImages(Frm1.NB_OK, "Valider4.gif")
                        MesImages(Frm1.NB1, "Coche4.gif")
                        MesImages(Frm1.NB2, "Coche4.gif")
                        MesImages(Frm1.NB3, "Coche4.gif")
                        MonDrapeau = False
                        Exit Sub
                    End If
                    RempTrouvé = Nothing
                    If ACT_NB1 = True Then RempTrouvé = Frm1.Lab_NB1.Text
                    If ACT_NB2 = True Then RempTrouvé = Frm1.Lab_NB2.Text
                    If ACT_NB3 = True Then RempTrouvé = Frm1.Lab_NB3.Text
                    ' The two-digit match includes the whitespace before it and the character
                    ' after it, and the edit below replaces the whole match. The chosen text is
                    ' therefore wrapped back in Int and Ext, so " 42," with NB2 becomes " 4 2,".
                    If IDc = 2 Then RempTrouvé = Int.ToString & RempTrouvé & Ext.ToString
                    Select Case IDc
                        Case 3
                            ' The three-digit edit starts at Mt.Index + 4, after the four context
                            ' characters, which stay as they were; + 5 is the same spot in
                            ' Replace's 1-based counting.
                            Frm1.RTB.Text = Frm1.RTB.Text.Substring(0, Mt.Index + 4) & _
                            Replace(Frm1.RTB.Text, Dec.ToString, RempTrouvé, Mt.Index + 5, 1)
                        Case 4
                            ' Chext04 edits from Mt.Index + 2 and leaves the preceding character
                            ' and separator in place. Chext03 edits from Mt.Index and replaces
                            ' only its first four characters, so the comma at the end of its match
                            ' stays.
                            If FormatDate = False Then
                                Frm1.RTB.Text = Frm1.RTB.Text.Substring(0, Mt.Index + 2) & _
                                    Replace(Frm1.RTB.Text, Microsoft.VisualBasic.Right(Mt.ToString, 4), RempTrouvé, Mt.Index + 3, 1)
                            Else
                                Frm1.RTB.Text = Frm1.RTB.Text.Substring(0, Mt.Index) & _
                                    Replace(Frm1.RTB.Text, Microsoft.VisualBasic.Left(Mt.ToString, 4), RempTrouvé, Mt.Index + 1, 1)
                            End If

                        Case Else
                            ' For the long runs the match holds only digits, so the whole match is
                            ' replaced at Mt.Index.
                            Frm1.RTB.Text = Frm1.RTB.Text.Substring(0, Mt.Index) & _
                                        Replace(Frm1.RTB.Text, Mt.ToString, RempTrouvé, Mt.Index + 1, 1)
                    End Select
                    ' Id Suivant
                End If
                Mt = Mt.NextMatch
            End While
        Next IDc
        ' Normal end of the passes. The reset matches the early exits, apart from MonDrapeau,
        ' which only those exits clear.
        ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
        Frm1.Lab_NB1.Text = ""
        Frm1.Lab_NB2.Text = ""
        Frm1.Lab_NB3.Text = ""
        Frm1.Cursor = Cursors.Default
        Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
        Frm1.ToolTip1.SetToolTip(Frm1.NB1, "")
        Frm1.ToolTip1.SetToolTip(Frm1.NB2, "")
        Frm1.ToolTip1.SetToolTip(Frm1.NB3, "")
        Frm1.BarNB.Value = 0
        Frm1.NB_OK.Enabled = True
        Frm1.NB_Annuler.Enabled = True
        Frm1.NB.Enabled = False
        Frm1.NB.Text = ""
        MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
        MesImages(Frm1.NB_OK, "Valider4.gif")
        MesImages(Frm1.NB1, "Coche4.gif")
        MesImages(Frm1.NB2, "Coche4.gif")
        MesImages(Frm1.NB3, "Coche4.gif")
    End Sub
End Module
