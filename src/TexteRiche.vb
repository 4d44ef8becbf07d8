''' <summary>
''' The editor box (RTB). Its Find selects what it finds and honours WholeWord, MatchCase and
''' Reverse, as the program expects of a RichTextBox; under Mono the framework's own Find selects
''' nothing and never finds a whole word.
''' </summary>
Public Class TexteRiche
    Inherits RichTextBox

    Public Shadows Function Find(ByVal str As String, ByVal options As RichTextBoxFinds) As Integer
        Return Find(str, 0, -1, options)
    End Function

    Public Shadows Function Find(ByVal str As String, ByVal start As Integer, ByVal options As RichTextBoxFinds) As Integer
        Return Find(str, start, -1, options)
    End Function

    ''' <summary>
    ''' Looks for str between start and end (-1 for the end of the text), from the end with Reverse,
    ''' selects the first match and returns its index, or -1.
    ''' </summary>
    Public Shadows Function Find(ByVal str As String, ByVal start As Integer, ByVal [end] As Integer, ByVal options As RichTextBoxFinds) As Integer
        Dim Texte As String = Text
        If [end] = -1 Then [end] = Texte.Length
        Dim Casse As StringComparison = If((options And RichTextBoxFinds.MatchCase) <> 0, StringComparison.Ordinal, StringComparison.CurrentCultureIgnoreCase)
        Dim Arriere As Boolean = (options And RichTextBoxFinds.Reverse) <> 0
        Dim Pos As Integer = If(Arriere, [end] - str.Length, start)
        Do While Pos >= start AndAlso Pos + str.Length <= [end]
            If String.Compare(Texte, Pos, str, 0, str.Length, Casse) = 0 AndAlso ((options And RichTextBoxFinds.WholeWord) = 0 OrElse (Bord(Texte, Pos - 1) AndAlso Bord(Texte, Pos + str.Length))) Then
                [Select](Pos, str.Length)
                Return Pos
            End If
            Pos += If(Arriere, -1, 1)
        Loop
        Return -1
    End Function

    Private Shared Function Bord(ByVal Texte As String, ByVal Index As Integer) As Boolean
        Return Index < 0 OrElse Index >= Texte.Length OrElse Not Char.IsLetterOrDigit(Texte(Index))
    End Function

End Class
