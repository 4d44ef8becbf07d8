Option Explicit On 
Option Strict On
Imports System
Imports NetSpell.SpellChecker
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions
Imports DALRIRA.M2_IguaneLapin
Imports DALRIRA.M3_Guillemets

Friend Module M2_IguaneLapin
#Region " LAPIN EN IGUANE "
    Public Sub LapinEnIguane()
        If AnnulerCorr Then Exit Sub

        Dim monTexte As String = Frm1.RTB.Text
        Dim Compte As Integer

        ' A word starting with l and then a consonant is read as I: " lls " becomes " Ils ". The
        ' same rule repeats for words at line start, after '>', after «, after an apostrophe and
        ' after a double quote.
        monTexte = Regex.Replace(monTexte, " l([bcdfghjklmnpqrstvwxzçñ])", " I$1")
        monTexte = Regex.Replace(monTexte, ChrW(10) & "l([bcdfghjklmnpqrstvwxzçñ])", ChrW(10) & "I$1")
        monTexte = Regex.Replace(monTexte, ">l([bcdfghjklmnpqrstvwxzçñ])", ">I$1")
        monTexte = Regex.Replace(monTexte, "«l([bcdfghjklmnpqrstvwxzçñ])", "«I$1")
        monTexte = Regex.Replace(monTexte, "'l([bcdfghjklmnpqrstvwxzçñ])", "'I$1")
        monTexte = Regex.Replace(monTexte, """l([bcdfghjklmnpqrstvwxzçñ])", """I$1")
        ' Runs twice because Regex.Replace does not rescan text it has just replaced. "llB"
        ' becomes "lIB" on the first pass and "IIB" on the second.
        For Compte = 1 To 2
            monTexte = Regex.Replace(monTexte, "l([A-Z])", "I$1")
        Next
        ' Same rule for accented capitals, which [A-Z] does not cover.
        monTexte = Regex.Replace(monTexte, "l([ÇÄÅÉÆÖÜÑÁÂÀÃÊËÈÍÎÏÌÓÔÒÕÚÛÙÝŒ])", "I$1")
        ' An l after two capitals becomes I, e.g. "ABl" gives "ABI".
        monTexte = Regex.Replace(monTexte, "([A-ZÇÄÅÉÆÖÜÑÁÂÀÃÊËÈÍÎÏÌÓÔÒÕÚÛÙÝŒ])([A-ZÇÄÅÉÆÖÜÑÁÂÀÃÊËÈÍÎÏÌÓÔÒÕÚÛÙÝŒ])l", "$1$2I")
        ' "II" becomes the pronoun "Il" only after sentence-ending punctuation plus one whitespace
        ' character, or after a dialogue dash (the rules below). A standalone "II" elsewhere is
        ' kept.
        monTexte = Regex.Replace(monTexte, "([\.!?])(\s)II ", "$1$2Il ")
        monTexte = Regex.Replace(monTexte, "([\.!?])(\s)IIs ", "$1$2Ils ")
        monTexte = Regex.Replace(monTexte, "- II ", "- Il ")
        monTexte = Regex.Replace(monTexte, "- IIs ", "- Ils ")
        ' Handles a subtitle block: sentence end, blank line, a cue number of one to four digits,
        ' a "hh:mm:ss,mmm --> hh:mm:ss,mmm" timing line, then "II " opening the next cue. The cue
        ' header between them would otherwise hide the sentence start. Number and timing are
        ' copied back through $2 and $3, and lines are matched on LF only.
        monTexte = Regex.Replace(monTexte, "([\.!?])" & ChrW(10) & ChrW(10) & "(\d|\d\d|\d\d\d|\d\d\d\d)" & ChrW(10) & "(\d\d:\d\d:\d\d,\d\d\d --> \d\d:\d\d:\d\d,\d\d\d)" & ChrW(10) & "II ", "$1" & ChrW(10) & ChrW(10) & "$2" & ChrW(10) & "$3" & ChrW(10) & "Il ")
        monTexte = Regex.Replace(monTexte, "([\.!?])" & ChrW(10) & ChrW(10) & "(\d|\d\d|\d\d\d|\d\d\d\d)" & ChrW(10) & "(\d\d:\d\d:\d\d,\d\d\d --> \d\d:\d\d:\d\d,\d\d\d)" & ChrW(10) & "IIs ", "$1" & ChrW(10) & ChrW(10) & "$2" & ChrW(10) & "$3" & ChrW(10) & "Ils ")
        Frm1.RTB.Text = monTexte
    End Sub
#End Region
#Region " IGUANE EN LAPIN "
    Public Sub IguaneEnLapin()
        If AnnulerCorr Then Exit Sub

        Dim monTexte As String = Frm1.RTB.Text
        Dim Compte As Integer

        ' Two passes for runs: "aII" becomes "alI", then "all".
        For Compte = 1 To 2
            monTexte = Regex.Replace(monTexte, "([a-züéâäàåçêëèïîìæôöòûùÿáíóúñœ])I", "$1l")
        Next
        ' Capital, I, lowercase: "CIaude" becomes "Claude".
        monTexte = Regex.Replace(monTexte, "([A-ZÇÄÅÉÆÖÜÑÁÂÀÃÊËÈÍÎÏÌÓÔÒÕÚÛÙÝŒ])I([a-züéâäàåçêëèïîìæôöòûùÿáíóúñœ])", "$1l$2")
        ' Elided article: " I'" or " I’" becomes " l'" after a space or at line start.
        monTexte = Regex.Replace(monTexte, " I(['’])", " l$1")
        monTexte = Regex.Replace(monTexte, ChrW(10) & "I(['’])", ChrW(10) & "l$1")
        monTexte = Regex.Replace(monTexte, "I([aeiuyàéèâ])", "l$1")
        ' "Io" becomes "lo" unless a d follows.
        monTexte = Regex.Replace(monTexte, "Io([^d])", "lo$1")
        monTexte = monTexte.Replace("Macl", "MacI")
        monTexte = monTexte.Replace("Mcl", "McI")
        ' "II" after a space, at line start, after '>', after two apostrophes or after a double
        ' quote becomes "Il". The last rule reverses this when a word comes before it.
        monTexte = monTexte.Replace(" II", " Il")
        monTexte = monTexte.Replace(ChrW(10) & "II", ChrW(10) & "Il")
        monTexte = monTexte.Replace(">II", ">Il")
        monTexte = monTexte.Replace("''II", "''Il")
        monTexte = monTexte.Replace("""II", """Il")
        ' Catches "Il" left between a capital and a lowercase letter. "MIIe" becomes "MIle"
        ' through the capital-I-lowercase rule, then "Mlle" here.
        monTexte = Regex.Replace(monTexte, "([A-ZÇÄÅÉÆÖÜÑÁÂÀÃÊËÈÍÎÏÌÓÔÒÕÚÛÙÝŒ])Il([a-züéâäàåçêëèïîìæôöòûùÿáíóúñœ])", "$1ll$2")
        ' After a word and a space, "Il" is taken as the numeral, so "Louis Il" becomes "Louis
        ' II".
        monTexte = Regex.Replace(monTexte, "(\w) Il", "$1 II")
        Frm1.RTB.Text = monTexte
    End Sub
#End Region
End Module
''' <summary>
''' Two interactive passes over quotation marks in Frm1.RTB. GuillGen turns every quote style into
''' the straight double quote and asks about quotes glued between two words. GuillFr turns straight
''' quotes into spaced chevrons and asks about any it cannot place. Both share the NB panel
''' controls, the ACT_NB flags, PAUSE and NbCancel, and a cancel sets MonDrapeau to False.
''' </summary>
Friend Module M3_Guillemets
#Region " GUILLEMETS GÉNÉRIQUES (pour tout corriger plus vite) "
    ''' <summary>
    ''' Bulk replacements run first and are written back to RTB before the prompt loop, because the
    ''' loop works on positions in RTB.Text.
    ''' </summary>
    Public Sub GuillGen()
        If AnnulerCorr Then Exit Sub

        Dim monTexte As String = Frm1.RTB.Text
        ' Three apostrophes become an apostrophe plus a double quote, and two apostrophes become a
        ' double quote. The "! ''" and "? ''" cases before a line end run first so that the space
        ' before the closing quote is dropped.
        monTexte = monTexte.Replace("'''", "'""")
        monTexte = monTexte.Replace("! ''" & ChrW(10), "!""" & ChrW(10))
        monTexte = monTexte.Replace("? ''" & ChrW(10), "?""" & ChrW(10))
        monTexte = monTexte.Replace("''", """")
        ' Chr codes 171, 187, 147 and 148 (chevrons and curly double quotes under Windows-1252)
        ' become straight quotes, together with their inner space. The next three replacements
        ' collapse doubled quotes left behind.
        monTexte = monTexte.Replace(Chr(171) & " ", """")
        monTexte = monTexte.Replace(" " & Chr(187), """")
        monTexte = monTexte.Replace(Chr(147) & " ", """")
        monTexte = monTexte.Replace(" " & Chr(148), """")
        monTexte = monTexte.Replace(" """"", """")
        monTexte = monTexte.Replace(""""" ", """")
        monTexte = monTexte.Replace("""""", """")
        ' The curly apostrophe Chr(146) becomes a plain one, then the spaces on either side of
        ' every apostrophe are removed.
        monTexte = monTexte.Replace(Chr(146), "'"c)
        monTexte = monTexte.Replace("' ", "'")
        monTexte = monTexte.Replace(" '", "'")
        ' A quote with spaces on both sides, before a closing tag or before a line end loses its
        ' spaces. Such quotes can end up glued between two words, and those are resolved below.
        monTexte = monTexte.Replace(" "" ", """")
        monTexte = monTexte.Replace(" ""</", """</")
        monTexte = monTexte.Replace(" """ & ChrW(10), """" & ChrW(10))
        Frm1.RTB.Text = monTexte

        Dim SortTrop As Boolean

        ' A quote with a letter or digit on both sides has no clear direction, so the user is
        ' asked about each one.
        If Regex.IsMatch(monTexte, "[\w\d]""[\w\d]") Then
            Frm1.TabControl.SelectedTab = Frm1.CorrSA
            Frm1.NB.Enabled = True : Frm1.NB.Text = "Correction des guillemets"
            MesImages(Frm1.NB_Annuler, "QuitterNb1.gif")
            MesImages(Frm1.NB_OK, "Valider1.gif")
            MesImages(Frm1.NB1, "Coche1.gif") : MesImages(Frm1.NB2, "Coche1.gif") : MesImages(Frm1.NB3, "Coche1.gif")

            Dim MonTexteNB As String
            ' RightToLeft yields the last match first. Each fix changes text length only at or
            ' right of its match, so the indices of matches still to come, taken from the snapshot
            ' MonTexteNB, stay valid in RTB.Text.
            Dim RegexGuillemets As New Regex("([\w\d])""([\w\d])", RegexOptions.RightToLeft)
            Dim ProchainGuillemet As Match
            Dim ChoixGuillets As String

            MonTexteNB = Frm1.RTB.Text
            NbCancel = False
            ProchainGuillemet = RegexGuillemets.Match(MonTexteNB)
            ' The progress maximum is the match count. The guard below keeps Value from exceeding
            ' it.
            Frm1.BarNB.Maximum = Regex.Matches(Frm1.RTB.Text, "([\w\d])""([\w\d])").Count
            Do While ProchainGuillemet.Success
                Frm1.Lab_NB1.Text = "" : Frm1.Lab_NB2.Text = "" : Frm1.Lab_NB3.Text = ""
                Frm1.NB1.Enabled = False : Frm1.NB2.Enabled = False : Frm1.NB3.Enabled = False
                Frm1.Lab_NB1.Enabled = False : Frm1.Lab_NB2.Enabled = False : Frm1.Lab_NB3.Enabled = False
                Frm1.NB_OK.Enabled = False : MesImages(Frm1.NB_OK, "Valider4.gif")
                MesImages(Frm1.NB1, "Coche4.gif") : MesImages(Frm1.NB2, "Coche4.gif") : MesImages(Frm1.NB3, "Coche4.gif")

                If Frm1.BarNB.Value < Frm1.BarNB.Maximum Then Frm1.BarNB.Value += 1
                Frm1.Cursor = Cursors.WaitCursor
                ' Pumps pending UI events so that a cancel can set NbCancel before the next
                ' prompt. On cancel the panel is reset, a warning is shown, MonDrapeau is cleared
                ' and the method exits, leaving the remaining quotes as they are.
                Application.DoEvents()
                If NbCancel Then
                    ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                    Frm1.Lab_NB1.Text = "" : Frm1.Lab_NB2.Text = "" : Frm1.Lab_NB3.Text = ""
                    Frm1.Cursor = Cursors.Default
                    Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                    Frm1.BarNB.Value = 0
                    Frm1.NB_OK.Enabled = True : Frm1.NB_Annuler.Enabled = True
                    Frm1.NB.Enabled = False : Frm1.NB.Text = ""
                    MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                    MesImages(Frm1.NB_OK, "Valider4.gif")
                    MesImages(Frm1.NB1, "Coche4.gif") : MesImages(Frm1.NB2, "Coche4.gif") : MesImages(Frm1.NB3, "Coche4.gif")
                    MsgBox("Vous laissez des guillemets non corrigés. L'algorithme de mise en forme des guillemets en chevron ne pourra pas les traiter.")
                    MonDrapeau = False
                    Exit Sub
                End If

                SortTrop = False

                If Not SortTrop Then
                    Dim Avant As Group = ProchainGuillemet.Groups(1)
                    Dim Apres As Group = ProchainGuillemet.Groups(2)

                    ChoixGuillets = Nothing
                    ' Selects the match in the box so the user can see it.
                    Frm1.RTB.Find(ProchainGuillemet.ToString, ProchainGuillemet.Index, RichTextBoxFinds.None)
                    ' Builds three candidates from the two neighbouring characters: closing quote
                    ' then space, space then opening quote, or an apostrophe in place of the
                    ' quote. For `t"o` they read `t" o`, `t "o` and `t'o`.
                    Frm1.Lab_NB1.Text = Trim(Avant.ToString) & """ " & Trim(Apres.ToString)
                    Frm1.Lab_NB2.Text = Trim(Avant.ToString) & " """ & Trim(Apres.ToString)
                    Frm1.Lab_NB3.Text = Trim(Avant.ToString) & "'" & Trim(Apres.ToString)
                    ' The first candidate is preselected, and the user's choice changes the ACT_NB
                    ' flags.
                    ACT_NB1 = True : ACT_NB2 = False : ACT_NB3 = False
                    MesImages(Frm1.NB1, "Coche3.gif") : MesImages(Frm1.NB2, "Coche1.gif") : MesImages(Frm1.NB3, "Coche1.gif")
                    Frm1.NB1.Enabled = True : Frm1.NB2.Enabled = True : Frm1.NB3.Enabled = True
                    Frm1.Lab_NB1.Enabled = True : Frm1.Lab_NB2.Enabled = True : Frm1.Lab_NB3.Enabled = True
                    Frm1.NB_OK.Enabled = True : MesImages(Frm1.NB_OK, "Valider1.gif")
                    ' Busy-waits, pumping events, until PAUSE is cleared outside this method.
                    ' Timer1 runs only during the wait.
                    PAUSE = True : Frm1.Cursor = Cursors.Default : Frm1.Timer1.Start()
                    Do While PAUSE
                        Application.DoEvents()
                    Loop
                    Frm1.Timer1.Stop() : MesImages(Frm1.NB_OK, "Valider2.gif") : Frm1.RTB.Focus()
                    If NbCancel Then
                        ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                        Frm1.Lab_NB1.Text = "" : Frm1.Lab_NB2.Text = "" : Frm1.Lab_NB3.Text = ""
                        Frm1.Cursor = Cursors.Default
                        Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                        Frm1.BarNB.Value = 0
                        Frm1.NB.Text = "" : Frm1.NB_OK.Enabled = True : Frm1.NB_Annuler.Enabled = True : Frm1.NB.Enabled = False
                        MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                        MesImages(Frm1.NB_OK, "Valider4.gif")
                        MesImages(Frm1.NB1, "Coche4.gif") : MesImages(Frm1.NB2, "Coche4.gif") : MesImages(Frm1.NB3, "Coche4.gif")
                        MsgBox("Vous laissez des guillemets non corrigés. L'algorithme de mise en forme des guillemets en chevron ne pourra pas les traiter.")
                        MonDrapeau = False
                        Exit Sub
                    End If
                    ' If several flags are set, the last check wins. The chosen control's current
                    ' text is inserted as it stands.
                    If ACT_NB1 Then ChoixGuillets = Frm1.Lab_NB1.Text
                    If ACT_NB2 Then ChoixGuillets = Frm1.Lab_NB2.Text
                    If ACT_NB3 Then ChoixGuillets = Frm1.Lab_NB3.Text
                    ' Replace with a Start argument returns only the text from Start onward, with
                    ' one replacement, so prefixing Substring(0, Index) rebuilds the whole text.
                    ' In `dit"oui` the match `t"o` is at Index 2: the prefix is "di", Replace from
                    ' position 3 gives `t" oui`, and the result is `dit" oui`.
                    Frm1.RTB.Text = Frm1.RTB.Text.Substring(0, ProchainGuillemet.Index) & Replace(Frm1.RTB.Text, ProchainGuillemet.ToString, ChoixGuillets, ProchainGuillemet.Index + 1, 1, CompareMethod.Binary)
                End If
                ProchainGuillemet = ProchainGuillemet.NextMatch()
            Loop
        End If
        ' Common exit, also reached when no ambiguous quote exists. It clears the flags, labels
        ' and progress and grays the panel.
        Frm1.BarNB.Value = 0
        ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
        Frm1.Lab_NB1.Text = "" : Frm1.Lab_NB2.Text = "" : Frm1.Lab_NB3.Text = ""
        Frm1.Cursor = Cursors.Default
        Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
        Frm1.BarNB.Value = 0
        Frm1.NB.Text = "" : Frm1.NB_OK.Enabled = True : Frm1.NB_Annuler.Enabled = True : Frm1.NB.Enabled = False
        MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
        MesImages(Frm1.NB_OK, "Valider4.gif")
        MesImages(Frm1.NB1, "Coche4.gif") : MesImages(Frm1.NB2, "Coche4.gif") : MesImages(Frm1.NB3, "Coche4.gif")

    End Sub
#End Region
#Region " GUILLEMETS EN CHEVRONS "
    ''' <summary>
    ''' Converts straight quotes to chevrons with an inner space, then has the user decide each
    ''' quote left. It has the same early exit as the other passes.
    ''' </summary>
    Public Sub GuillFr()
        If AnnulerCorr Then Exit Sub

        Dim monTexte As String = Frm1.RTB.Text
        ' Openings and closings are marked with bare chevrons first. Further down, every chevron,
        ' including ones already in the text, gets its space.
        monTexte = monTexte.Replace("'""", "'" & Chr(171))
        ' A quote opens when whitespace precedes it and a word, digit or tag follows. The next
        ' rule closes it when a word, digit, punctuation or '>' precedes and whitespace, a period
        ' or a comma follows. ` "oui", ` becomes ` «oui», `, then ` « oui », `.
        monTexte = Regex.Replace(monTexte, "(\s)""([\w\d<])", "$1" & Chr(171) & "$2")
        monTexte = Regex.Replace(monTexte, "([\w\d.!\?,>])""([\s.,])", "$1" & Chr(187) & "$2")
        monTexte = monTexte.Replace(Chr(171), Chr(171) & " ")
        monTexte = monTexte.Replace(Chr(187), " " & Chr(187))
        ' An apostrophe before a spaced closing chevron becomes an apostrophe plus an opening
        ' chevron with no space. This must run while apostrophes are still plain, before the next
        ' step converts them all to Chr(146).
        monTexte = monTexte.Replace("' " & Chr(187), "'" & Chr(171))
        monTexte = monTexte.Replace("'", Chr(146))
        ' Quotes touching tags: one after '>' opens, one before "</" closes.
        monTexte = monTexte.Replace(">""", ">" & Chr(171) & " ")
        monTexte = monTexte.Replace("""</", " " & Chr(187) & "</")
        Frm1.RTB.Text = monTexte

        Dim SortTrop As Boolean

        ' Any straight quote still present needs a manual decision. Only the third choice slot is
        ' used, so the first two are disabled here and re-enabled on every exit path.
        If Regex.IsMatch(monTexte, """") Then
            Frm1.TabControl.SelectedTab = Frm1.CorrSA
            Frm1.NB.Enabled = True : Frm1.NB.Text = "Correction des guillemets en chevron"
            MesImages(Frm1.NB_Annuler, "QuitterNb1.gif")
            MesImages(Frm1.NB_OK, "Valider1.gif")
            MesImages(Frm1.NB3, "Coche1.gif")
            Frm1.NB1.Enabled = False : Frm1.Lab_NB1.Enabled = False : MesImages(Frm1.NB1, "Coche4.gif")
            Frm1.NB2.Enabled = False : Frm1.Lab_NB2.Enabled = False : MesImages(Frm1.NB2, "Coche4.gif")

            Dim MonTexteNB As String
            ' Same right-to-left scheme as GuillGen, so replacing a quote with longer chevron text
            ' leaves the indices of quotes further left valid.
            Dim RegexGuillemets As New Regex("""", RegexOptions.RightToLeft)
            Dim ProchainGuillemet As Match
            Dim ChoixGuillets As String

            MonTexteNB = Frm1.RTB.Text
            NbCancel = False
            ProchainGuillemet = RegexGuillemets.Match(MonTexteNB)
            Frm1.BarNB.Maximum = Regex.Matches(Frm1.RTB.Text, """").Count
            Do While ProchainGuillemet.Success
                Frm1.Lab_NB3.Text = ""
                Frm1.NB3.Enabled = False : Frm1.NB_OK.Enabled = False : MesImages(Frm1.NB_OK, "Valider4.gif")
                MesImages(Frm1.NB3, "Coche4.gif") : Frm1.TabCar.Enabled = True : MesImages(Frm1.TabCar, "TableCaract1.gif")

                If Frm1.BarNB.Value < Frm1.BarNB.Maximum Then Frm1.BarNB.Value += 1
                Frm1.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                If NbCancel Then
                    ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                    Frm1.Lab_NB1.Text = "" : Frm1.Lab_NB2.Text = "" : Frm1.Lab_NB3.Text = ""
                    Frm1.Cursor = Cursors.Default
                    Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                    Frm1.BarNB.Value = 0
                    Frm1.NB1.Enabled = True : Frm1.Lab_NB1.Enabled = True
                    Frm1.NB2.Enabled = True : Frm1.Lab_NB2.Enabled = True
                    Frm1.NB_OK.Enabled = True : Frm1.NB_Annuler.Enabled = True : Frm1.NB.Enabled = False : Frm1.NB.Text = ""
                    MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                    MesImages(Frm1.NB_OK, "Valider4.gif")
                    MesImages(Frm1.NB1, "Coche4.gif") : MesImages(Frm1.NB2, "Coche4.gif") : MesImages(Frm1.NB3, "Coche4.gif")
                    Frm1.TabCar.Enabled = False : MesImages(Frm1.TabCar, "TableCaract4.gif")
                    MsgBox("Vous laissez des guillemets non corrigés.")
                    MonDrapeau = False
                    Exit Sub
                End If
                SortTrop = False

                If Not SortTrop Then
                    ChoixGuillets = Nothing
                    Frm1.RTB.Find(ProchainGuillemet.ToString, ProchainGuillemet.Index, RichTextBoxFinds.None)
                    ' Prompts until the answer has at most two characters or a longer answer is
                    ' confirmed. The unchanged prompt "« ou » ?" has seven characters, so
                    ' validating it as is raises the question.
                    Do
                        Frm1.Lab_NB3.Text = Chr(171) & " ou " & Chr(187) & " ?"
                        Frm1.Lab_NB3.Enabled = True
                        ACT_NB3 = True
                        MesImages(Frm1.NB3, "Coche3.gif")
                        Frm1.NB3.Enabled = True : Frm1.NB_OK.Enabled = True : MesImages(Frm1.NB_OK, "Valider1.gif")
                        PAUSE = True : Frm1.Cursor = Cursors.Default : Frm1.Timer1.Start()
                        Do While PAUSE
                            Application.DoEvents()
                        Loop
                        Frm1.Timer1.Stop() : MesImages(Frm1.NB_OK, "Valider2.gif") : Frm1.RTB.Focus()
                        If NbCancel Then
                            ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
                            Frm1.Lab_NB1.Text = "" : Frm1.Lab_NB2.Text = "" : Frm1.Lab_NB3.Text = ""
                            Frm1.Cursor = Cursors.Default
                            Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
                            Frm1.BarNB.Value = 0
                            Frm1.NB.Text = ""
                            Frm1.NB1.Enabled = True : Frm1.Lab_NB1.Enabled = True
                            Frm1.NB2.Enabled = True : Frm1.Lab_NB2.Enabled = True
                            Frm1.NB_OK.Enabled = True : Frm1.NB_Annuler.Enabled = True : Frm1.NB.Enabled = False
                            MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
                            MesImages(Frm1.NB_OK, "Valider4.gif")
                            MesImages(Frm1.NB1, "Coche4.gif") : MesImages(Frm1.NB2, "Coche4.gif") : MesImages(Frm1.NB3, "Coche4.gif")
                            Frm1.TabCar.Enabled = False : MesImages(Frm1.TabCar, "TableCaract4.gif")
                            MsgBox("Vous laissez des guillemets non corrigés.")
                            MonDrapeau = False
                            Exit Sub
                        End If
                        If Frm1.Lab_NB3.TextLength <= 2 Then Exit Do
                        ' The default button is No. No repeats the prompt, and Yes accepts the
                        ' text.
                        If MsgBox("Vous êtes certain ? Votre texte fait plus de deux caractères...", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                        Else
                            Exit Do
                        End If
                    Loop
                    If ACT_NB3 Then ChoixGuillets = Frm1.Lab_NB3.Text
                    ' Same splice as in GuillGen: the quote at Index is replaced by the text of
                    ' Lab_NB3.
                    Frm1.RTB.Text = Frm1.RTB.Text.Substring(0, ProchainGuillemet.Index) & Replace(Frm1.RTB.Text, ProchainGuillemet.ToString, ChoixGuillets, ProchainGuillemet.Index + 1, 1, CompareMethod.Binary)
                End If
                ProchainGuillemet = ProchainGuillemet.NextMatch()
            Loop
        End If
        ' Normal exit: resets the panel, re-enables the first two choice slots and disables
        ' TabCar.
        Frm1.BarNB.Value = 0
        ACT_NB1 = False : ACT_NB2 = False : ACT_NB3 = False
        Frm1.Lab_NB1.Text = "" : Frm1.Lab_NB2.Text = "" : Frm1.Lab_NB3.Text = ""
        Frm1.Cursor = Cursors.Default
        Frm1.ToolTip1.SetToolTip(Frm1.BarNB, "")
        Frm1.BarNB.Value = 0
        Frm1.NB.Text = ""
        Frm1.NB1.Enabled = True : Frm1.Lab_NB1.Enabled = True
        Frm1.NB2.Enabled = True : Frm1.Lab_NB2.Enabled = True
        Frm1.NB_OK.Enabled = True : Frm1.NB_Annuler.Enabled = True : Frm1.NB.Enabled = False
        MesImages(Frm1.NB_Annuler, "QuitterNb4.gif")
        MesImages(Frm1.NB_OK, "Valider4.gif")
        MesImages(Frm1.NB1, "Coche4.gif") : MesImages(Frm1.NB2, "Coche4.gif") : MesImages(Frm1.NB3, "Coche4.gif")
        Frm1.TabCar.Enabled = False : MesImages(Frm1.TabCar, "TableCaract4.gif")

    End Sub
#End Region
End Module
