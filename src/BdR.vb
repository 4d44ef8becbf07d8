''' <summary>
''' The program's settings, kept as strings under its own key in the user's registry. A name never
''' written reads "Inexistant".
''' </summary>
Module BdR

    Private Const CLE_DALRIRA As String = "Software\DALRIRA"

    Friend Function LireParametreDansRegistre(ByVal Nom As String) As String
        Using Cle As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CLE_DALRIRA)
            Return CStr(Cle.GetValue(Nom, "Inexistant"))
        End Using
    End Function

    Friend Sub EcrireParametreDansRegistre(ByVal Nom As String, ByVal Valeur As String)
        Using Cle As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CLE_DALRIRA)
            Cle.SetValue(Nom, Valeur)
        End Using
    End Sub

End Module
