Partial Class F1_Start
    Inherits System.Windows.Forms.Form

    Friend WithEvents GB_RTB As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Infos2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Infos3 As System.Windows.Forms.Label

    '************** Correction Textuel ****************

    Friend WithEvents WordDictionary As NetSpell.SpellChecker.Dictionary.WordDictionary
    Friend WithEvents SpellChecker As NetSpell.SpellChecker.Spelling
    Friend WithEvents Word As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NetSpell_Corrections As System.Windows.Forms.ListBox
    Friend WithEvents Ignore As System.Windows.Forms.PictureBox
    Friend WithEvents IgnoreAll As System.Windows.Forms.PictureBox
    Friend WithEvents Replace As System.Windows.Forms.PictureBox
    Friend WithEvents ReplaceAll As System.Windows.Forms.PictureBox
    Friend WithEvents AddWord As System.Windows.Forms.PictureBox
    Friend WithEvents NetSpell_Cancel As System.Windows.Forms.PictureBox
    Friend WithEvents SauverNetSpell As System.Windows.Forms.PictureBox

    '**************** Onglets *******************
    Friend WithEvents TabCar As System.Windows.Forms.PictureBox
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents CorrSA As System.Windows.Forms.TabPage
    Friend WithEvents RechercherRemplacer As System.Windows.Forms.TabPage


    '************** Rechercher & Remplacer *****************
    Friend WithEvents Find As System.Windows.Forms.TextBox
    Friend WithEvents ReplaceTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Casse As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Mot As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Haut As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Rechercher As System.Windows.Forms.PictureBox
    Friend WithEvents Remplacer As System.Windows.Forms.PictureBox
    Friend WithEvents RemplacerTt As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Regexp As System.Windows.Forms.PictureBox
    Friend WithEvents Ouvrir As System.Windows.Forms.PictureBox
    Friend WithEvents BipCB As System.Windows.Forms.CheckBox
End Class
