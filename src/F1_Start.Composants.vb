Imports NetSpell.SpellChecker

Partial Public Class F1_Start
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

    'REMARQUE : la procédure qui suit est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas avec l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(F1_Start))
        Dim appSettingsReader1 As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.RTB = New TexteRiche
        Me.PC = New System.Windows.Forms.PictureBox
        Me.PLATINE = New System.Windows.Forms.PictureBox
        Me.OPTIONS = New System.Windows.Forms.PictureBox
        Me.QUITTER = New System.Windows.Forms.PictureBox
        Me.Infos = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.NB_Annuler = New System.Windows.Forms.PictureBox
        Me.RTBannuler = New System.Windows.Forms.PictureBox
        Me.Mail = New System.Windows.Forms.PictureBox
        Me.SAUVER = New System.Windows.Forms.PictureBox
        Me.Ignore = New System.Windows.Forms.PictureBox
        Me.IgnoreAll = New System.Windows.Forms.PictureBox
        Me.Replace = New System.Windows.Forms.PictureBox
        Me.ReplaceAll = New System.Windows.Forms.PictureBox
        Me.AddWord = New System.Windows.Forms.PictureBox
        Me.NetSpell_Cancel = New System.Windows.Forms.PictureBox
        Me.SauverNetSpell = New System.Windows.Forms.PictureBox
        Me.TabCar = New System.Windows.Forms.PictureBox
        Me.Ouvrir = New System.Windows.Forms.PictureBox
        Me.NB_OK = New System.Windows.Forms.PictureBox
        Me.NB = New System.Windows.Forms.GroupBox
        Me.BipCB = New System.Windows.Forms.CheckBox
        Me.BarNB = New System.Windows.Forms.ProgressBar
        Me.Lab_NB3 = New System.Windows.Forms.TextBox
        Me.Lab_NB2 = New System.Windows.Forms.Label
        Me.Lab_NB1 = New System.Windows.Forms.Label
        Me.NB3 = New System.Windows.Forms.PictureBox
        Me.NB2 = New System.Windows.Forms.PictureBox
        Me.NB1 = New System.Windows.Forms.PictureBox
        Me.ORTHOG = New System.Windows.Forms.GroupBox
        Me.NetSpell_Corrections = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Word = New System.Windows.Forms.TextBox
        Me.PC_OPTIONS = New System.Windows.Forms.PictureBox
        Me.PLATINE_OPTIONS = New System.Windows.Forms.PictureBox
        Me.RTBundo = New System.Windows.Forms.PictureBox
        Me.RTBredo = New System.Windows.Forms.PictureBox
        Me.GB_RTB = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Infos2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Infos3 = New System.Windows.Forms.Label
        Me.WordDictionary = New NetSpell.SpellChecker.Dictionary.WordDictionary(Me.components)
        Me.SpellChecker = New NetSpell.SpellChecker.Spelling(Me.components)
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.CorrSA = New System.Windows.Forms.TabPage
        Me.RechercherRemplacer = New System.Windows.Forms.TabPage
        Me.Label8 = New System.Windows.Forms.Label
        Me.Regexp = New System.Windows.Forms.PictureBox
        Me.RemplacerTt = New System.Windows.Forms.PictureBox
        Me.Remplacer = New System.Windows.Forms.PictureBox
        Me.Rechercher = New System.Windows.Forms.PictureBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Haut = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Mot = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Casse = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ReplaceTxt = New System.Windows.Forms.TextBox
        Me.Find = New System.Windows.Forms.TextBox
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.NB.SuspendLayout()
        Me.ORTHOG.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.CorrSA.SuspendLayout()
        Me.RechercherRemplacer.SuspendLayout()
        Me.SuspendLayout()
        '
        'RTB
        '
        Me.RTB.BackColor = System.Drawing.Color.AliceBlue
        Me.RTB.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTB.Location = New System.Drawing.Point(2, 20)
        Me.RTB.Name = "RTB"
        Me.RTB.ReadOnly = True
        Me.RTB.Size = New System.Drawing.Size(346, 248)
        Me.RTB.TabIndex = 0
        Me.RTB.Text = ""
        '
        'PC
        '
        Me.PC.BackColor = System.Drawing.Color.Transparent
        Me.PC.Cursor = System.Windows.Forms.Cursors.Default
        Me.PC.Image = CType(resources.GetObject("PC.Image"), System.Drawing.Image)
        Me.PC.Location = New System.Drawing.Point(6, 84)
        Me.PC.Name = "PC"
        Me.PC.Size = New System.Drawing.Size(120, 92)
        Me.PC.TabIndex = 1
        Me.PC.TabStop = False
        '
        'PLATINE
        '
        Me.PLATINE.BackColor = System.Drawing.Color.Transparent
        Me.PLATINE.Cursor = System.Windows.Forms.Cursors.Default
        Me.PLATINE.Image = CType(resources.GetObject("PLATINE.Image"), System.Drawing.Image)
        Me.PLATINE.Location = New System.Drawing.Point(6, 210)
        Me.PLATINE.Name = "PLATINE"
        Me.PLATINE.Size = New System.Drawing.Size(120, 92)
        Me.PLATINE.TabIndex = 2
        Me.PLATINE.TabStop = False
        '
        'OPTIONS
        '
        Me.OPTIONS.BackColor = System.Drawing.Color.Transparent
        Me.OPTIONS.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPTIONS.Image = CType(resources.GetObject("OPTIONS.Image"), System.Drawing.Image)
        Me.OPTIONS.Location = New System.Drawing.Point(6, 448)
        Me.OPTIONS.Name = "OPTIONS"
        Me.OPTIONS.Size = New System.Drawing.Size(120, 28)
        Me.OPTIONS.TabIndex = 3
        Me.OPTIONS.TabStop = False
        Me.ToolTip1.SetToolTip(Me.OPTIONS, "Options générales du logiciel")
        '
        'QUITTER
        '
        Me.QUITTER.BackColor = System.Drawing.Color.Transparent
        Me.QUITTER.Cursor = System.Windows.Forms.Cursors.Default
        Me.QUITTER.Image = CType(resources.GetObject("QUITTER.Image"), System.Drawing.Image)
        Me.QUITTER.Location = New System.Drawing.Point(6, 484)
        Me.QUITTER.Name = "QUITTER"
        Me.QUITTER.Size = New System.Drawing.Size(120, 28)
        Me.QUITTER.TabIndex = 4
        Me.QUITTER.TabStop = False
        '
        'Infos
        '
        Me.Infos.BackColor = System.Drawing.Color.Transparent
        Me.Infos.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infos.ForeColor = System.Drawing.Color.SteelBlue
        Me.Infos.Location = New System.Drawing.Point(8, 526)
        Me.Infos.Name = "Infos"
        Me.Infos.Size = New System.Drawing.Size(476, 18)
        Me.Infos.TabIndex = 6
        Me.Infos.Text = "Bienvenue dans SubRip after him !"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 250
        Me.ToolTip1.ReshowDelay = 100
        '
        'NB_Annuler
        '
        Me.NB_Annuler.Image = CType(resources.GetObject("NB_Annuler.Image"), System.Drawing.Image)
        Me.NB_Annuler.Location = New System.Drawing.Point(208, 56)
        Me.NB_Annuler.Name = "NB_Annuler"
        Me.NB_Annuler.Size = New System.Drawing.Size(90, 20)
        Me.NB_Annuler.TabIndex = 4
        Me.NB_Annuler.TabStop = False
        Me.ToolTip1.SetToolTip(Me.NB_Annuler, "Annuler la correction des nombres")
        '
        'RTBannuler
        '
        Me.RTBannuler.BackColor = System.Drawing.Color.Transparent
        Me.RTBannuler.Enabled = False
        Me.RTBannuler.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTBannuler.Image = CType(resources.GetObject("RTBannuler.Image"), System.Drawing.Image)
        Me.RTBannuler.Location = New System.Drawing.Point(214, 272)
        Me.RTBannuler.Name = "RTBannuler"
        Me.RTBannuler.Size = New System.Drawing.Size(90, 22)
        Me.RTBannuler.TabIndex = 11
        Me.RTBannuler.TabStop = False
        Me.ToolTip1.SetToolTip(Me.RTBannuler, "Annuer tout (réinitialisation des commandes annuler/rétablir)")
        '
        'Mail
        '
        Me.Mail.BackColor = System.Drawing.Color.Transparent
        Me.Mail.Image = CType(resources.GetObject("Mail.Image"), System.Drawing.Image)
        Me.Mail.Location = New System.Drawing.Point(6, 412)
        Me.Mail.Name = "Mail"
        Me.Mail.Size = New System.Drawing.Size(120, 28)
        Me.Mail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Mail.TabIndex = 17
        Me.Mail.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Mail, "Nous envoyer un e-mail")
        '
        'SAUVER
        '
        Me.SAUVER.BackColor = System.Drawing.Color.Transparent
        Me.SAUVER.Image = CType(resources.GetObject("SAUVER.Image"), System.Drawing.Image)
        Me.SAUVER.Location = New System.Drawing.Point(6, 376)
        Me.SAUVER.Name = "SAUVER"
        Me.SAUVER.Size = New System.Drawing.Size(120, 28)
        Me.SAUVER.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SAUVER.TabIndex = 18
        Me.SAUVER.TabStop = False
        Me.ToolTip1.SetToolTip(Me.SAUVER, "Sauver les modifications manuelles")
        '
        'Ignore
        '
        Me.Ignore.Location = New System.Drawing.Point(16, 168)
        Me.Ignore.Name = "Ignore"
        Me.Ignore.Size = New System.Drawing.Size(90, 22)
        Me.Ignore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Ignore.TabIndex = 16
        Me.Ignore.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ignore, "Ignore le mot")
        '
        'IgnoreAll
        '
        Me.IgnoreAll.Location = New System.Drawing.Point(120, 168)
        Me.IgnoreAll.Name = "IgnoreAll"
        Me.IgnoreAll.Size = New System.Drawing.Size(90, 22)
        Me.IgnoreAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IgnoreAll.TabIndex = 17
        Me.IgnoreAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.IgnoreAll, "Ignore toutes les occurences du mot")
        '
        'Replace
        '
        Me.Replace.Location = New System.Drawing.Point(16, 200)
        Me.Replace.Name = "Replace"
        Me.Replace.Size = New System.Drawing.Size(90, 22)
        Me.Replace.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Replace.TabIndex = 18
        Me.Replace.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Replace, "Accepte la suggestion")
        '
        'ReplaceAll
        '
        Me.ReplaceAll.Location = New System.Drawing.Point(120, 200)
        Me.ReplaceAll.Name = "ReplaceAll"
        Me.ReplaceAll.Size = New System.Drawing.Size(90, 22)
        Me.ReplaceAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ReplaceAll.TabIndex = 19
        Me.ReplaceAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ReplaceAll, "Accepte la suggestion pour toute les occurences de ce mot")
        '
        'AddWord
        '
        Me.AddWord.Location = New System.Drawing.Point(16, 232)
        Me.AddWord.Name = "AddWord"
        Me.AddWord.Size = New System.Drawing.Size(90, 22)
        Me.AddWord.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.AddWord.TabIndex = 20
        Me.AddWord.TabStop = False
        Me.ToolTip1.SetToolTip(Me.AddWord, "Ajoute le mot au dictionnaire personnel")
        '
        'NetSpell_Cancel
        '
        Me.NetSpell_Cancel.Location = New System.Drawing.Point(120, 232)
        Me.NetSpell_Cancel.Name = "NetSpell_Cancel"
        Me.NetSpell_Cancel.Size = New System.Drawing.Size(90, 22)
        Me.NetSpell_Cancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NetSpell_Cancel.TabIndex = 21
        Me.NetSpell_Cancel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.NetSpell_Cancel, "Annule la correction orthographique")
        '
        'SauverNetSpell
        '
        Me.SauverNetSpell.Location = New System.Drawing.Point(16, 264)
        Me.SauverNetSpell.Name = "SauverNetSpell"
        Me.SauverNetSpell.Size = New System.Drawing.Size(194, 22)
        Me.SauverNetSpell.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SauverNetSpell.TabIndex = 22
        Me.SauverNetSpell.TabStop = False
        Me.ToolTip1.SetToolTip(Me.SauverNetSpell, "Accepte la modification manuelle du texte")
        '
        'TabCar
        '
        Me.TabCar.Enabled = False
        Me.TabCar.Location = New System.Drawing.Point(322, 272)
        Me.TabCar.Name = "TabCar"
        Me.TabCar.Size = New System.Drawing.Size(25, 22)
        Me.TabCar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TabCar.TabIndex = 16
        Me.TabCar.TabStop = False
        Me.ToolTip1.SetToolTip(Me.TabCar, "Table des caractères")
        '
        'Ouvrir
        '
        Me.Ouvrir.BackColor = System.Drawing.Color.Transparent
        Me.Ouvrir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ouvrir.Image = CType(resources.GetObject("Ouvrir.Image"), System.Drawing.Image)
        Me.Ouvrir.Location = New System.Drawing.Point(106, 336)
        Me.Ouvrir.Name = "Ouvrir"
        Me.Ouvrir.Size = New System.Drawing.Size(20, 20)
        Me.Ouvrir.TabIndex = 23
        Me.Ouvrir.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ouvrir, "Ouvrir sans traiter (attention, travail sur l'original)")
        '
        'NB_OK
        '
        Me.NB_OK.Image = CType(resources.GetObject("NB_OK.Image"), System.Drawing.Image)
        Me.NB_OK.Location = New System.Drawing.Point(208, 30)
        Me.NB_OK.Name = "NB_OK"
        Me.NB_OK.Size = New System.Drawing.Size(90, 20)
        Me.NB_OK.TabIndex = 3
        Me.NB_OK.TabStop = False
        '
        'NB
        '
        Me.NB.BackColor = System.Drawing.Color.Transparent
        Me.NB.Controls.Add(Me.BipCB)
        Me.NB.Controls.Add(Me.BarNB)
        Me.NB.Controls.Add(Me.Lab_NB3)
        Me.NB.Controls.Add(Me.Lab_NB2)
        Me.NB.Controls.Add(Me.Lab_NB1)
        Me.NB.Controls.Add(Me.NB_Annuler)
        Me.NB.Controls.Add(Me.NB_OK)
        Me.NB.Controls.Add(Me.NB3)
        Me.NB.Controls.Add(Me.NB2)
        Me.NB.Controls.Add(Me.NB1)
        Me.NB.Enabled = False
        Me.NB.Location = New System.Drawing.Point(-2, 0)
        Me.NB.Name = "NB"
        Me.NB.Size = New System.Drawing.Size(346, 136)
        Me.NB.TabIndex = 8
        Me.NB.TabStop = False
        '
        'BipCB
        '
        Me.BipCB.Location = New System.Drawing.Point(208, 90)
        Me.BipCB.Name = "BipCB"
        Me.BipCB.Size = New System.Drawing.Size(96, 16)
        Me.BipCB.TabIndex = 9
        Me.BipCB.Text = "Non aux bips !"
        '
        'BarNB
        '
        Me.BarNB.Location = New System.Drawing.Point(6, 110)
        Me.BarNB.Name = "BarNB"
        Me.BarNB.Size = New System.Drawing.Size(335, 18)
        Me.BarNB.TabIndex = 8
        '
        'Lab_NB3
        '
        Me.Lab_NB3.BackColor = System.Drawing.Color.AliceBlue
        Me.Lab_NB3.Location = New System.Drawing.Point(42, 82)
        Me.Lab_NB3.Name = "Lab_NB3"
        Me.Lab_NB3.Size = New System.Drawing.Size(114, 21)
        Me.Lab_NB3.TabIndex = 7
        Me.Lab_NB3.Text = ""
        '
        'Lab_NB2
        '
        Me.Lab_NB2.Location = New System.Drawing.Point(44, 60)
        Me.Lab_NB2.Name = "Lab_NB2"
        Me.Lab_NB2.Size = New System.Drawing.Size(112, 16)
        Me.Lab_NB2.TabIndex = 6
        '
        'Lab_NB1
        '
        Me.Lab_NB1.Location = New System.Drawing.Point(44, 36)
        Me.Lab_NB1.Name = "Lab_NB1"
        Me.Lab_NB1.Size = New System.Drawing.Size(112, 16)
        Me.Lab_NB1.TabIndex = 5
        '
        'NB3
        '
        Me.NB3.Image = CType(resources.GetObject("NB3.Image"), System.Drawing.Image)
        Me.NB3.Location = New System.Drawing.Point(16, 82)
        Me.NB3.Name = "NB3"
        Me.NB3.Size = New System.Drawing.Size(20, 20)
        Me.NB3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NB3.TabIndex = 2
        Me.NB3.TabStop = False
        '
        'NB2
        '
        Me.NB2.Image = CType(resources.GetObject("NB2.Image"), System.Drawing.Image)
        Me.NB2.Location = New System.Drawing.Point(16, 58)
        Me.NB2.Name = "NB2"
        Me.NB2.Size = New System.Drawing.Size(20, 20)
        Me.NB2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NB2.TabIndex = 1
        Me.NB2.TabStop = False
        '
        'NB1
        '
        Me.NB1.Image = CType(resources.GetObject("NB1.Image"), System.Drawing.Image)
        Me.NB1.Location = New System.Drawing.Point(16, 34)
        Me.NB1.Name = "NB1"
        Me.NB1.Size = New System.Drawing.Size(20, 20)
        Me.NB1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NB1.TabIndex = 0
        Me.NB1.TabStop = False
        '
        'ORTHOG
        '
        Me.ORTHOG.BackColor = System.Drawing.Color.Transparent
        Me.ORTHOG.Controls.Add(Me.SauverNetSpell)
        Me.ORTHOG.Controls.Add(Me.NetSpell_Cancel)
        Me.ORTHOG.Controls.Add(Me.AddWord)
        Me.ORTHOG.Controls.Add(Me.ReplaceAll)
        Me.ORTHOG.Controls.Add(Me.Replace)
        Me.ORTHOG.Controls.Add(Me.IgnoreAll)
        Me.ORTHOG.Controls.Add(Me.Ignore)
        Me.ORTHOG.Controls.Add(Me.NetSpell_Corrections)
        Me.ORTHOG.Controls.Add(Me.Label2)
        Me.ORTHOG.Controls.Add(Me.Label1)
        Me.ORTHOG.Controls.Add(Me.Word)
        Me.ORTHOG.Enabled = False
        Me.ORTHOG.Location = New System.Drawing.Point(486, 62)
        Me.ORTHOG.Name = "ORTHOG"
        Me.ORTHOG.Size = New System.Drawing.Size(224, 298)
        Me.ORTHOG.TabIndex = 9
        Me.ORTHOG.TabStop = False
        Me.ORTHOG.Text = "Correction de l'orthographe (NetSpell)"
        '
        'NetSpell_Corrections
        '
        Me.NetSpell_Corrections.BackColor = System.Drawing.Color.AliceBlue
        Me.NetSpell_Corrections.Location = New System.Drawing.Point(16, 88)
        Me.NetSpell_Corrections.Name = "NetSpell_Corrections"
        Me.NetSpell_Corrections.Size = New System.Drawing.Size(192, 69)
        Me.NetSpell_Corrections.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Suggestions"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Remplacer par"
        '
        'Word
        '
        Me.Word.BackColor = System.Drawing.Color.AliceBlue
        Me.Word.Location = New System.Drawing.Point(16, 40)
        Me.Word.Name = "Word"
        Me.Word.Size = New System.Drawing.Size(192, 21)
        Me.Word.TabIndex = 4
        Me.Word.Text = ""
        '
        'PC_OPTIONS
        '
        Me.PC_OPTIONS.BackColor = System.Drawing.Color.Transparent
        Me.PC_OPTIONS.Image = CType(resources.GetObject("PC_OPTIONS.Image"), System.Drawing.Image)
        Me.PC_OPTIONS.Location = New System.Drawing.Point(6, 176)
        Me.PC_OPTIONS.Name = "PC_OPTIONS"
        Me.PC_OPTIONS.Size = New System.Drawing.Size(120, 28)
        Me.PC_OPTIONS.TabIndex = 13
        Me.PC_OPTIONS.TabStop = False
        '
        'PLATINE_OPTIONS
        '
        Me.PLATINE_OPTIONS.BackColor = System.Drawing.Color.Transparent
        Me.PLATINE_OPTIONS.Image = CType(resources.GetObject("PLATINE_OPTIONS.Image"), System.Drawing.Image)
        Me.PLATINE_OPTIONS.Location = New System.Drawing.Point(6, 302)
        Me.PLATINE_OPTIONS.Name = "PLATINE_OPTIONS"
        Me.PLATINE_OPTIONS.Size = New System.Drawing.Size(120, 28)
        Me.PLATINE_OPTIONS.TabIndex = 16
        Me.PLATINE_OPTIONS.TabStop = False
        '
        'RTBundo
        '
        Me.RTBundo.BackColor = System.Drawing.Color.Transparent
        Me.RTBundo.Enabled = False
        Me.RTBundo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTBundo.Image = CType(resources.GetObject("RTBundo.Image"), System.Drawing.Image)
        Me.RTBundo.Location = New System.Drawing.Point(6, 272)
        Me.RTBundo.Name = "RTBundo"
        Me.RTBundo.Size = New System.Drawing.Size(90, 20)
        Me.RTBundo.TabIndex = 14
        Me.RTBundo.TabStop = False
        '
        'RTBredo
        '
        Me.RTBredo.BackColor = System.Drawing.Color.Transparent
        Me.RTBredo.Enabled = False
        Me.RTBredo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTBredo.Image = CType(resources.GetObject("RTBredo.Image"), System.Drawing.Image)
        Me.RTBredo.Location = New System.Drawing.Point(110, 272)
        Me.RTBredo.Name = "RTBredo"
        Me.RTBredo.Size = New System.Drawing.Size(90, 22)
        Me.RTBredo.TabIndex = 15
        Me.RTBredo.TabStop = False
        '
        'GB_RTB
        '
        Me.GB_RTB.BackColor = System.Drawing.Color.Transparent
        Me.GB_RTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_RTB.Location = New System.Drawing.Point(136, 234)
        Me.GB_RTB.Name = "GB_RTB"
        Me.GB_RTB.Size = New System.Drawing.Size(338, 72)
        Me.GB_RTB.TabIndex = 19
        Me.GB_RTB.TabStop = False
        Me.GB_RTB.Text = "GroupBox1"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.TabCar)
        Me.GroupBox1.Controls.Add(Me.RTB)
        Me.GroupBox1.Controls.Add(Me.RTBredo)
        Me.GroupBox1.Controls.Add(Me.RTBannuler)
        Me.GroupBox1.Controls.Add(Me.RTBundo)
        Me.GroupBox1.Location = New System.Drawing.Point(132, 62)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 298)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sous-titres et corrections manuelles"
        '
        'Infos2
        '
        Me.Infos2.BackColor = System.Drawing.Color.Transparent
        Me.Infos2.Font = New System.Drawing.Font("Tahoma", 7.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infos2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Infos2.Location = New System.Drawing.Point(488, 364)
        Me.Infos2.Name = "Infos2"
        Me.Infos2.Size = New System.Drawing.Size(174, 180)
        Me.Infos2.TabIndex = 20
        '
        'Timer1
        '
        Me.Timer1.Interval = 750
        '
        'Infos3
        '
        Me.Infos3.BackColor = System.Drawing.Color.Transparent
        Me.Infos3.Font = New System.Drawing.Font("Tahoma", 7.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infos3.ForeColor = System.Drawing.Color.SteelBlue
        Me.Infos3.Location = New System.Drawing.Point(664, 364)
        Me.Infos3.Name = "Infos3"
        Me.Infos3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Infos3.Size = New System.Drawing.Size(44, 180)
        Me.Infos3.TabIndex = 21
        '
        'WordDictionary
        '
        Me.WordDictionary.DictionaryFile = "fr-FR.dic"
        Me.WordDictionary.DictionaryFolder = CType(appSettingsReader1.GetValue("WordDictionary.DictionaryFolder", GetType(System.String)), String)
        Me.WordDictionary.UserFile = "DALRIRA.dic"
        '
        'SpellChecker
        '
        Me.SpellChecker.Dictionary = Me.WordDictionary
        Me.SpellChecker.IgnoreAllCapsWords = False
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.CorrSA)
        Me.TabControl.Controls.Add(Me.RechercherRemplacer)
        Me.TabControl.Location = New System.Drawing.Point(132, 364)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(350, 158)
        Me.TabControl.TabIndex = 22
        '
        'CorrSA
        '
        Me.CorrSA.BackColor = System.Drawing.Color.Transparent
        Me.CorrSA.BackgroundImage = CType(resources.GetObject("CorrSA.BackgroundImage"), System.Drawing.Image)
        Me.CorrSA.Controls.Add(Me.NB)
        Me.CorrSA.Location = New System.Drawing.Point(4, 22)
        Me.CorrSA.Name = "CorrSA"
        Me.CorrSA.Size = New System.Drawing.Size(342, 132)
        Me.CorrSA.TabIndex = 0
        Me.CorrSA.Text = "Corrections semi-automatiques"
        '
        'RechercherRemplacer
        '
        Me.RechercherRemplacer.BackColor = System.Drawing.Color.Transparent
        Me.RechercherRemplacer.BackgroundImage = CType(resources.GetObject("RechercherRemplacer.BackgroundImage"), System.Drawing.Image)
        Me.RechercherRemplacer.Controls.Add(Me.Label8)
        Me.RechercherRemplacer.Controls.Add(Me.Regexp)
        Me.RechercherRemplacer.Controls.Add(Me.RemplacerTt)
        Me.RechercherRemplacer.Controls.Add(Me.Remplacer)
        Me.RechercherRemplacer.Controls.Add(Me.Rechercher)
        Me.RechercherRemplacer.Controls.Add(Me.Label7)
        Me.RechercherRemplacer.Controls.Add(Me.Haut)
        Me.RechercherRemplacer.Controls.Add(Me.Label6)
        Me.RechercherRemplacer.Controls.Add(Me.Mot)
        Me.RechercherRemplacer.Controls.Add(Me.Label5)
        Me.RechercherRemplacer.Controls.Add(Me.Casse)
        Me.RechercherRemplacer.Controls.Add(Me.Label4)
        Me.RechercherRemplacer.Controls.Add(Me.Label3)
        Me.RechercherRemplacer.Controls.Add(Me.ReplaceTxt)
        Me.RechercherRemplacer.Controls.Add(Me.Find)
        Me.RechercherRemplacer.Location = New System.Drawing.Point(4, 22)
        Me.RechercherRemplacer.Name = "RechercherRemplacer"
        Me.RechercherRemplacer.Size = New System.Drawing.Size(342, 132)
        Me.RechercherRemplacer.TabIndex = 1
        Me.RechercherRemplacer.Text = "Rechercher / Remplacer"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(262, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 26)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Activer les regexp"
        '
        'Regexp
        '
        Me.Regexp.Image = CType(resources.GetObject("Regexp.Image"), System.Drawing.Image)
        Me.Regexp.Location = New System.Drawing.Point(234, 10)
        Me.Regexp.Name = "Regexp"
        Me.Regexp.Size = New System.Drawing.Size(20, 20)
        Me.Regexp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Regexp.TabIndex = 24
        Me.Regexp.TabStop = False
        '
        'RemplacerTt
        '
        Me.RemplacerTt.Location = New System.Drawing.Point(234, 104)
        Me.RemplacerTt.Name = "RemplacerTt"
        Me.RemplacerTt.Size = New System.Drawing.Size(90, 20)
        Me.RemplacerTt.TabIndex = 21
        Me.RemplacerTt.TabStop = False
        '
        'Remplacer
        '
        Me.Remplacer.Location = New System.Drawing.Point(234, 72)
        Me.Remplacer.Name = "Remplacer"
        Me.Remplacer.Size = New System.Drawing.Size(90, 20)
        Me.Remplacer.TabIndex = 20
        Me.Remplacer.TabStop = False
        '
        'Rechercher
        '
        Me.Rechercher.Location = New System.Drawing.Point(234, 40)
        Me.Rechercher.Name = "Rechercher"
        Me.Rechercher.Size = New System.Drawing.Size(90, 20)
        Me.Rechercher.TabIndex = 19
        Me.Rechercher.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(42, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(126, 16)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Rechercher vers le haut"
        '
        'Haut
        '
        Me.Haut.Image = CType(resources.GetObject("Haut.Image"), System.Drawing.Image)
        Me.Haut.Location = New System.Drawing.Point(14, 58)
        Me.Haut.Name = "Haut"
        Me.Haut.Size = New System.Drawing.Size(20, 20)
        Me.Haut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Haut.TabIndex = 17
        Me.Haut.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(42, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 16)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Mot entier"
        '
        'Mot
        '
        Me.Mot.Image = CType(resources.GetObject("Mot.Image"), System.Drawing.Image)
        Me.Mot.Location = New System.Drawing.Point(14, 34)
        Me.Mot.Name = "Mot"
        Me.Mot.Size = New System.Drawing.Size(20, 20)
        Me.Mot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Mot.TabIndex = 15
        Me.Mot.TabStop = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(42, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Respecter la casse"
        '
        'Casse
        '
        Me.Casse.Image = CType(resources.GetObject("Casse.Image"), System.Drawing.Image)
        Me.Casse.Location = New System.Drawing.Point(14, 10)
        Me.Casse.Name = "Casse"
        Me.Casse.Size = New System.Drawing.Size(20, 20)
        Me.Casse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Casse.TabIndex = 13
        Me.Casse.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 14)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Remplacer"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 14)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Rechercher"
        '
        'ReplaceTxt
        '
        Me.ReplaceTxt.BackColor = System.Drawing.Color.AliceBlue
        Me.ReplaceTxt.Location = New System.Drawing.Point(82, 108)
        Me.ReplaceTxt.Name = "ReplaceTxt"
        Me.ReplaceTxt.Size = New System.Drawing.Size(118, 21)
        Me.ReplaceTxt.TabIndex = 2
        Me.ReplaceTxt.Text = ""
        '
        'Find
        '
        Me.Find.BackColor = System.Drawing.Color.AliceBlue
        Me.Find.Location = New System.Drawing.Point(82, 82)
        Me.Find.Name = "Find"
        Me.Find.Size = New System.Drawing.Size(118, 21)
        Me.Find.TabIndex = 1
        Me.Find.Text = ""
        '
        'Timer2
        '
        Me.Timer2.Interval = 300
        '
        'F1_Start
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(712, 547)
        Me.Controls.Add(Me.Ouvrir)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.Infos3)
        Me.Controls.Add(Me.SAUVER)
        Me.Controls.Add(Me.Mail)
        Me.Controls.Add(Me.PLATINE_OPTIONS)
        Me.Controls.Add(Me.PC_OPTIONS)
        Me.Controls.Add(Me.Infos)
        Me.Controls.Add(Me.QUITTER)
        Me.Controls.Add(Me.PLATINE)
        Me.Controls.Add(Me.PC)
        Me.Controls.Add(Me.ORTHOG)
        Me.Controls.Add(Me.OPTIONS)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Infos2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "F1_Start"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.NB.ResumeLayout(False)
        Me.ORTHOG.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.CorrSA.ResumeLayout(False)
        Me.RechercherRemplacer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
