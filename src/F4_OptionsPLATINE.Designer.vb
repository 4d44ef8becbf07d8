Partial Class F4_OptionsPLATINE
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NomPlatine As System.Windows.Forms.ComboBox
    Friend WithEvents FERMER As System.Windows.Forms.PictureBox
    Friend WithEvents OPTION_NB As System.Windows.Forms.PictureBox
    Friend WithEvents ORTHOG_CB As System.Windows.Forms.ComboBox
    Friend WithEvents OPTION_ORTHOG As System.Windows.Forms.PictureBox
    Friend WithEvents OPTION_SPEC As System.Windows.Forms.PictureBox
    Friend WithEvents OPTION_MAJUSC As System.Windows.Forms.PictureBox
    Friend WithEvents OPTION_GUILL_FR As System.Windows.Forms.PictureBox
    Friend WithEvents OPTION_BALISES As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Nb23chiffres As System.Windows.Forms.CheckBox

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(F4_OptionsPLATINE))
        Me.Label1 = New System.Windows.Forms.Label
        Me.NomPlatine = New System.Windows.Forms.ComboBox
        Me.FERMER = New System.Windows.Forms.PictureBox
        Me.OPTION_NB = New System.Windows.Forms.PictureBox
        Me.ORTHOG_CB = New System.Windows.Forms.ComboBox
        Me.OPTION_ORTHOG = New System.Windows.Forms.PictureBox
        Me.OPTION_SPEC = New System.Windows.Forms.PictureBox
        Me.OPTION_MAJUSC = New System.Windows.Forms.PictureBox
        Me.OPTION_GUILL_FR = New System.Windows.Forms.PictureBox
        Me.OPTION_BALISES = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Nb23chiffres = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(134, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Modèle de platine"
        '
        'NomPlatine
        '
        Me.NomPlatine.BackColor = System.Drawing.Color.AliceBlue
        Me.NomPlatine.Items.AddRange(New Object() {"KiSS DP-1000 firmware 2.76", "Autre"})
        Me.NomPlatine.Location = New System.Drawing.Point(268, 6)
        Me.NomPlatine.Name = "NomPlatine"
        Me.NomPlatine.Size = New System.Drawing.Size(192, 21)
        Me.NomPlatine.TabIndex = 1
        Me.NomPlatine.Text = "KiSS DP-1000 firmware 2.76"
        '
        'FERMER
        '
        Me.FERMER.BackColor = System.Drawing.Color.Transparent
        Me.FERMER.Cursor = System.Windows.Forms.Cursors.Default
        Me.FERMER.Image = CType(resources.GetObject("FERMER.Image"), System.Drawing.Image)
        Me.FERMER.Location = New System.Drawing.Point(258, 232)
        Me.FERMER.Name = "FERMER"
        Me.FERMER.Size = New System.Drawing.Size(120, 28)
        Me.FERMER.TabIndex = 16
        Me.FERMER.TabStop = False
        '
        'OPTION_NB
        '
        Me.OPTION_NB.BackColor = System.Drawing.Color.Transparent
        Me.OPTION_NB.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPTION_NB.Location = New System.Drawing.Point(512, 38)
        Me.OPTION_NB.Name = "OPTION_NB"
        Me.OPTION_NB.Size = New System.Drawing.Size(120, 92)
        Me.OPTION_NB.TabIndex = 17
        Me.OPTION_NB.TabStop = False
        Me.ToolTip1.SetToolTip(Me.OPTION_NB, "Correction semi-automatiques des nombres")
        '
        'ORTHOG_CB
        '
        Me.ORTHOG_CB.BackColor = System.Drawing.Color.AliceBlue
        Me.ORTHOG_CB.Enabled = False
        Me.ORTHOG_CB.Items.AddRange(New Object() {"NetSpell", "MS Word"})
        Me.ORTHOG_CB.Location = New System.Drawing.Point(416, 180)
        Me.ORTHOG_CB.Name = "ORTHOG_CB"
        Me.ORTHOG_CB.Size = New System.Drawing.Size(92, 21)
        Me.ORTHOG_CB.TabIndex = 26
        '
        'OPTION_ORTHOG
        '
        Me.OPTION_ORTHOG.BackColor = System.Drawing.Color.Transparent
        Me.OPTION_ORTHOG.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPTION_ORTHOG.Image = CType(resources.GetObject("OPTION_ORTHOG.Image"), System.Drawing.Image)
        Me.OPTION_ORTHOG.Location = New System.Drawing.Point(8, 180)
        Me.OPTION_ORTHOG.Name = "OPTION_ORTHOG"
        Me.OPTION_ORTHOG.Size = New System.Drawing.Size(400, 28)
        Me.OPTION_ORTHOG.TabIndex = 25
        Me.OPTION_ORTHOG.TabStop = False
        '
        'OPTION_SPEC
        '
        Me.OPTION_SPEC.BackColor = System.Drawing.Color.Transparent
        Me.OPTION_SPEC.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPTION_SPEC.Location = New System.Drawing.Point(386, 38)
        Me.OPTION_SPEC.Name = "OPTION_SPEC"
        Me.OPTION_SPEC.Size = New System.Drawing.Size(120, 92)
        Me.OPTION_SPEC.TabIndex = 29
        Me.OPTION_SPEC.TabStop = False
        Me.ToolTip1.SetToolTip(Me.OPTION_SPEC, "Créer les caractères spéciaux")
        '
        'OPTION_MAJUSC
        '
        Me.OPTION_MAJUSC.BackColor = System.Drawing.Color.Transparent
        Me.OPTION_MAJUSC.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPTION_MAJUSC.Location = New System.Drawing.Point(260, 38)
        Me.OPTION_MAJUSC.Name = "OPTION_MAJUSC"
        Me.OPTION_MAJUSC.Size = New System.Drawing.Size(120, 92)
        Me.OPTION_MAJUSC.TabIndex = 28
        Me.OPTION_MAJUSC.TabStop = False
        Me.ToolTip1.SetToolTip(Me.OPTION_MAJUSC, "Accentuer les majuscules")
        '
        'OPTION_GUILL_FR
        '
        Me.OPTION_GUILL_FR.BackColor = System.Drawing.Color.Transparent
        Me.OPTION_GUILL_FR.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPTION_GUILL_FR.Location = New System.Drawing.Point(134, 38)
        Me.OPTION_GUILL_FR.Name = "OPTION_GUILL_FR"
        Me.OPTION_GUILL_FR.Size = New System.Drawing.Size(120, 92)
        Me.OPTION_GUILL_FR.TabIndex = 27
        Me.OPTION_GUILL_FR.TabStop = False
        Me.ToolTip1.SetToolTip(Me.OPTION_GUILL_FR, "Utiliser les guillemets français (en chevron)")
        '
        'OPTION_BALISES
        '
        Me.OPTION_BALISES.BackColor = System.Drawing.Color.Transparent
        Me.OPTION_BALISES.Location = New System.Drawing.Point(8, 38)
        Me.OPTION_BALISES.Name = "OPTION_BALISES"
        Me.OPTION_BALISES.Size = New System.Drawing.Size(120, 92)
        Me.OPTION_BALISES.TabIndex = 30
        Me.OPTION_BALISES.TabStop = False
        Me.ToolTip1.SetToolTip(Me.OPTION_BALISES, "Supprimer les balises")
        '
        'Nb23chiffres
        '
        Me.Nb23chiffres.BackColor = System.Drawing.Color.Transparent
        Me.Nb23chiffres.Location = New System.Drawing.Point(512, 136)
        Me.Nb23chiffres.Name = "Nb23chiffres"
        Me.Nb23chiffres.Size = New System.Drawing.Size(120, 26)
        Me.Nb23chiffres.TabIndex = 31
        Me.Nb23chiffres.Text = "Corriger tous les nombres"
        Me.ToolTip1.SetToolTip(Me.Nb23chiffres, "Corriger les nombres à deux et trois chiffres")
        '
        'F4_OptionsPLATINE
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(638, 271)
        Me.Controls.Add(Me.Nb23chiffres)
        Me.Controls.Add(Me.OPTION_BALISES)
        Me.Controls.Add(Me.OPTION_SPEC)
        Me.Controls.Add(Me.OPTION_MAJUSC)
        Me.Controls.Add(Me.OPTION_GUILL_FR)
        Me.Controls.Add(Me.ORTHOG_CB)
        Me.Controls.Add(Me.OPTION_ORTHOG)
        Me.Controls.Add(Me.OPTION_NB)
        Me.Controls.Add(Me.FERMER)
        Me.Controls.Add(Me.NomPlatine)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "F4_OptionsPLATINE"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options pour platines de salon"
        Me.ResumeLayout(False)

    End Sub

End Class
