' Stand-in for the NetSpell spelling library, which no registry here serves: only the members
' that F1_Start calls. The check walks the words of Text and stops at each one that the
' dictionary does not know; checking and suggestions are handed on to WeCantSpell.Hunspell.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace NetSpell.SpellChecker

    Public Class SpellingEventArgs
        Inherits EventArgs

        Public ReadOnly Property Word As String
        Public ReadOnly Property TextIndex As Integer

        Public Sub New(ByVal Word As String, ByVal TextIndex As Integer)
            Me.Word = Word
            Me.TextIndex = TextIndex
        End Sub
    End Class

    Public Class ReplaceWordEventArgs
        Inherits SpellingEventArgs

        Public ReadOnly Property ReplacementWord As String

        Public Sub New(ByVal Word As String, ByVal TextIndex As Integer, ByVal ReplacementWord As String)
            MyBase.New(Word, TextIndex)
            Me.ReplacementWord = ReplacementWord
        End Sub
    End Class

    Public Class Spelling
        Inherits Component

        ' A word is a run of letters; a tag such as <i> is matched too, so that it is skipped.
        Private Shared ReadOnly Mots As New Regex("<[^>]*>|\p{L}+")
        Private _Text As String = ""
        Private Debut As Integer ' Index in Text where the check goes on
        Private IndexMot As Integer ' Index of CurrentWord in Text
        Private ReadOnly Ignores As New HashSet(Of String)

        Public Event MisspelledWord As EventHandler(Of SpellingEventArgs)
        Public Event DoubledWord As EventHandler(Of SpellingEventArgs)
        Public Event DeletedWord As EventHandler(Of SpellingEventArgs)
        Public Event ReplacedWord As EventHandler(Of ReplaceWordEventArgs)
        Public Event EndOfText As EventHandler

        Public Property ShowDialog As Boolean = True
        Public Property IgnoreAllCapsWords As Boolean = True
        Public Property Dictionary As Dictionary.WordDictionary
        Public Property CurrentWord As String = ""
        Public Property Suggestions As New List(Of String)

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>
        ''' A new text that keeps the part already checked lets the check go on where it stopped;
        ''' any other text is checked from its start.
        ''' </summary>
        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                If Not value.StartsWith(_Text.Substring(0, Debut), StringComparison.Ordinal) Then Recommencer()
                _Text = value
            End Set
        End Property

        Private Sub Recommencer()
            Debut = 0
            CurrentWord = ""
            Ignores.Clear()
        End Sub

        ''' <summary>
        ''' Goes on from the current word and returns at the first doubled or unknown word, after
        ''' raising its event; at the end of the text it raises EndOfText.
        ''' </summary>
        Public Sub SpellCheck()
            Dim m As Match = Mots.Match(_Text, Debut)
            Do While m.Success
                Dim Mot As String = m.Value
                If Not Mot.StartsWith("<") AndAlso Not Ignores.Contains(Mot) AndAlso Not (IgnoreAllCapsWords AndAlso Mot = Mot.ToUpper()) Then
                    CurrentWord = Mot
                    IndexMot = m.Index
                    Debut = m.Index
                    If EstDouble(m) Then
                        RaiseEvent DoubledWord(Me, New SpellingEventArgs(Mot, m.Index))
                        Return
                    End If
                    If Not Dictionary.Contains(Mot) Then
                        RaiseEvent MisspelledWord(Me, New SpellingEventArgs(Mot, m.Index))
                        Return
                    End If
                End If
                m = m.NextMatch()
            Loop
            Recommencer()
            RaiseEvent EndOfText(Me, EventArgs.Empty)
        End Sub

        ' True when the same word stands just before this one, with only white space between.
        Private Function EstDouble(ByVal m As Match) As Boolean
            Dim Avant As String = _Text.Substring(0, m.Index).TrimEnd()
            If Avant.Length = m.Index OrElse Not Avant.EndsWith(m.Value, StringComparison.OrdinalIgnoreCase) Then Return False
            Return Avant.Length = m.Length OrElse Not Char.IsLetter(Avant(Avant.Length - m.Length - 1))
        End Function

        Public Sub Suggest()
            Suggestions = Dictionary.Suggest(CurrentWord)
        End Sub

        Public Sub IgnoreWord()
            Debut = IndexMot + CurrentWord.Length
        End Sub

        Public Sub IgnoreAllWord()
            Ignores.Add(CurrentWord)
            IgnoreWord()
        End Sub

        ''' <summary>
        ''' Puts the replacement into Text in place of the current word, and goes on after it.
        ''' </summary>
        Public Sub ReplaceWord(ByVal ReplacementWord As String)
            _Text = _Text.Remove(IndexMot, CurrentWord.Length).Insert(IndexMot, ReplacementWord)
            If ReplacementWord = "" Then
                RaiseEvent DeletedWord(Me, New SpellingEventArgs(CurrentWord, IndexMot))
            Else
                RaiseEvent ReplacedWord(Me, New ReplaceWordEventArgs(CurrentWord, IndexMot, ReplacementWord))
            End If
            Debut = IndexMot + ReplacementWord.Length
        End Sub

        ''' <summary>
        ''' Replaces the current word and each later occurrence of it; the check goes on after the
        ''' first one.
        ''' </summary>
        Public Sub ReplaceAllWord(ByVal ReplacementWord As String)
            Dim Mot As String = CurrentWord
            ReplaceWord(ReplacementWord)
            Dim Suite As Integer = Debut
            Dim m As Match = Mots.Match(_Text, Suite)
            Do While m.Success
                If m.Value = Mot Then
                    CurrentWord = Mot
                    IndexMot = m.Index
                    ReplaceWord(ReplacementWord)
                    m = Mots.Match(_Text, Debut)
                Else
                    m = m.NextMatch()
                End If
            Loop
            Debut = Suite
        End Sub

    End Class

End Namespace
