' Stand-in for charmap.exe, the Windows character table that the program's character table
' button starts: it only shows that it was started.
Module Charmap

    Sub Main()
        System.Windows.Forms.MessageBox.Show("Table des caractères (remplaçant de charmap.exe) démarrée.", "charmap.exe")
    End Sub

End Module
