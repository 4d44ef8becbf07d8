' Stand-in for the NetSpell spelling library's dictionary: a Hunspell word list read with
' WeCantSpell.Hunspell, and the user's own words, kept one a line in UserFile.
Imports System.ComponentModel
Imports WeCantSpell.Hunspell

Namespace NetSpell.SpellChecker.Dictionary

    Public Class WordDictionary
        Inherits Component

        Public Property DictionaryFolder As String = ""
        Public Property DictionaryFile As String = ""
        Public Property UserFile As String = ""
        Private Liste As WordList
        Private ReadOnly MotsUtilisateur As New HashSet(Of String)

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Private Function Chemin(ByVal Fichier As String) As String
            Return IO.Path.Combine(DictionaryFolder, Fichier)
        End Function

        ' Read at the first use, once the program has set the folder; the .aff file stands beside
        ' the .dic file.
        Private Sub Charger()
            If Liste IsNot Nothing Then Return
            Liste = WordList.CreateFromFiles(Chemin(DictionaryFile), IO.Path.ChangeExtension(Chemin(DictionaryFile), ".aff"))
            If IO.File.Exists(Chemin(UserFile)) Then MotsUtilisateur.UnionWith(IO.File.ReadAllLines(Chemin(UserFile)))
        End Sub

        Friend Function Contains(ByVal Mot As String) As Boolean
            Charger()
            Return MotsUtilisateur.Contains(Mot) OrElse Liste.Check(Mot)
        End Function

        Friend Function Suggest(ByVal Mot As String) As List(Of String)
            Charger()
            Return Liste.Suggest(Mot).ToList()
        End Function

        ''' <summary>
        ''' The word is known from now on, and kept in UserFile for the next runs.
        ''' </summary>
        Public Sub Add(ByVal Mot As String)
            Charger()
            MotsUtilisateur.Add(Mot)
            IO.File.AppendAllText(Chemin(UserFile), Mot & Environment.NewLine)
        End Sub

    End Class

End Namespace
