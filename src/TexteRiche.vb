''' <summary>
''' The editor box (RTB). Its Find selects what it finds and honours WholeWord, MatchCase and
''' Reverse, as the program expects of a RichTextBox; under Mono the framework's own Find selects
''' nothing and never finds a whole word. Its Text, files, undo and redo also behave as on Windows,
''' where the program's rules were written.
''' </summary>
Public Class TexteRiche
    Inherits RichTextBox

    ''' <summary>
    ''' A Text set starts the undo history anew: Mono keeps it and a later Undo replays old steps
    ''' onto the new text.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
            ClearUndo()
        End Set
    End Property

    ''' <summary>
    ''' A SelectedText set leaves no undo step: Mono's undo of it removes one character too many and
    ''' takes back every change since the last typing.
    ''' </summary>
    Public Overrides Property SelectedText() As String
        Get
            Return MyBase.SelectedText
        End Get
        Set(ByVal value As String)
            MyBase.SelectedText = value
            ClearUndo()
        End Set
    End Property

    ''' <summary>
    ''' Plain text is read with the system's encoding and "\n" line breaks, the last one kept: Mono
    ''' keeps the CR of each CRLF and drops the file's last line break.
    ''' </summary>
    Public Shadows Sub LoadFile(ByVal path As String, ByVal fileType As RichTextBoxStreamType)
        If fileType <> RichTextBoxStreamType.PlainText Then MyBase.LoadFile(path, fileType) : Return
        Text = IO.File.ReadAllText(path, System.Text.Encoding.Default).Replace(vbCrLf, vbLf)
    End Sub

    ''' <summary>
    ''' Plain text is written with the system's encoding: Mono writes ASCII, every accent a "?".
    ''' </summary>
    Public Shadows Sub SaveFile(ByVal path As String, ByVal fileType As RichTextBoxStreamType)
        If fileType <> RichTextBoxStreamType.PlainText Then MyBase.SaveFile(path, fileType) : Return
        IO.File.WriteAllBytes(path, System.Text.Encoding.Default.GetBytes(Text))
    End Sub

    ''' <summary>
    ''' Undo and Redo repaint the box: under Mono they change Text and leave the old text on screen.
    ''' </summary>
    Public Shadows Sub Undo()
        MyBase.Undo()
        Invalidate()
    End Sub

    Public Shadows Sub Redo()
        MyBase.Redo()
        Invalidate()
    End Sub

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
