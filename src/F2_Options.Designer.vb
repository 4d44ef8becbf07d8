<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F2_Options
    Inherits System.Windows.Forms.Form

    'F2_Options remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FERMER As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents DEFAUT As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PARCOURIR_ENTREE As System.Windows.Forms.PictureBox
    Friend WithEvents TB_ENTREE As System.Windows.Forms.TextBox
    Friend WithEvents SORTIE_TJ As System.Windows.Forms.PictureBox
    Friend WithEvents TB_SORTIE As System.Windows.Forms.TextBox
    Friend WithEvents PARCOURIR_SORTIE As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ENTREE_TJ As System.Windows.Forms.PictureBox

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(F2_Options))
        Me.FERMER = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DEFAUT = New System.Windows.Forms.PictureBox()
        Me.PARCOURIR_ENTREE = New System.Windows.Forms.PictureBox()
        Me.ENTREE_TJ = New System.Windows.Forms.PictureBox()
        Me.SORTIE_TJ = New System.Windows.Forms.PictureBox()
        Me.PARCOURIR_SORTIE = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_ENTREE = New System.Windows.Forms.TextBox()
        Me.TB_SORTIE = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'FERMER
        '
        Me.FERMER.BackColor = System.Drawing.Color.Transparent
        Me.FERMER.Cursor = System.Windows.Forms.Cursors.Default
        Me.FERMER.Image = CType(resources.GetObject("FERMER.Image"), System.Drawing.Image)
        Me.FERMER.Location = New System.Drawing.Point(294, 262)
        Me.FERMER.Name = "FERMER"
        Me.FERMER.Size = New System.Drawing.Size(120, 28)
        Me.FERMER.TabIndex = 5
        Me.FERMER.TabStop = False
        '
        'DEFAUT
        '
        Me.DEFAUT.BackColor = System.Drawing.Color.Transparent
        Me.DEFAUT.Cursor = System.Windows.Forms.Cursors.Default
        Me.DEFAUT.Image = CType(resources.GetObject("DEFAUT.Image"), System.Drawing.Image)
        Me.DEFAUT.Location = New System.Drawing.Point(62, 262)
        Me.DEFAUT.Name = "DEFAUT"
        Me.DEFAUT.Size = New System.Drawing.Size(120, 28)
        Me.DEFAUT.TabIndex = 7
        Me.DEFAUT.TabStop = False
        Me.ToolTip1.SetToolTip(Me.DEFAUT, "Rétablir les réglages par défaut")
        '
        'PARCOURIR_ENTREE
        '
        Me.PARCOURIR_ENTREE.BackColor = System.Drawing.Color.Transparent
        Me.PARCOURIR_ENTREE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PARCOURIR_ENTREE.Image = CType(resources.GetObject("PARCOURIR_ENTREE.Image"), System.Drawing.Image)
        Me.PARCOURIR_ENTREE.Location = New System.Drawing.Point(434, 36)
        Me.PARCOURIR_ENTREE.Name = "PARCOURIR_ENTREE"
        Me.PARCOURIR_ENTREE.Size = New System.Drawing.Size(20, 20)
        Me.PARCOURIR_ENTREE.TabIndex = 14
        Me.PARCOURIR_ENTREE.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PARCOURIR_ENTREE, "Parcourir")
        '
        'ENTREE_TJ
        '
        Me.ENTREE_TJ.BackColor = System.Drawing.Color.Transparent
        Me.ENTREE_TJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.ENTREE_TJ.Image = CType(resources.GetObject("ENTREE_TJ.Image"), System.Drawing.Image)
        Me.ENTREE_TJ.Location = New System.Drawing.Point(24, 66)
        Me.ENTREE_TJ.Name = "ENTREE_TJ"
        Me.ENTREE_TJ.Size = New System.Drawing.Size(400, 28)
        Me.ENTREE_TJ.TabIndex = 16
        Me.ENTREE_TJ.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ENTREE_TJ, "Toujours se souvenir du dernier emplacement")
        '
        'SORTIE_TJ
        '
        Me.SORTIE_TJ.BackColor = System.Drawing.Color.Transparent
        Me.SORTIE_TJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.SORTIE_TJ.Image = CType(resources.GetObject("SORTIE_TJ.Image"), System.Drawing.Image)
        Me.SORTIE_TJ.Location = New System.Drawing.Point(24, 166)
        Me.SORTIE_TJ.Name = "SORTIE_TJ"
        Me.SORTIE_TJ.Size = New System.Drawing.Size(400, 28)
        Me.SORTIE_TJ.TabIndex = 20
        Me.SORTIE_TJ.TabStop = False
        Me.ToolTip1.SetToolTip(Me.SORTIE_TJ, "Dans le même dossier que le fichier d'entrée")
        '
        'PARCOURIR_SORTIE
        '
        Me.PARCOURIR_SORTIE.BackColor = System.Drawing.Color.Transparent
        Me.PARCOURIR_SORTIE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PARCOURIR_SORTIE.Enabled = False
        Me.PARCOURIR_SORTIE.Image = CType(resources.GetObject("PARCOURIR_SORTIE.Image"), System.Drawing.Image)
        Me.PARCOURIR_SORTIE.Location = New System.Drawing.Point(434, 134)
        Me.PARCOURIR_SORTIE.Name = "PARCOURIR_SORTIE"
        Me.PARCOURIR_SORTIE.Size = New System.Drawing.Size(22, 22)
        Me.PARCOURIR_SORTIE.TabIndex = 18
        Me.PARCOURIR_SORTIE.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PARCOURIR_SORTIE, "Parcourir")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(14, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 26)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Emplacement du dossier contenant les SRT d'entrée"
        '
        'TB_ENTREE
        '
        Me.TB_ENTREE.BackColor = System.Drawing.Color.AliceBlue
        Me.TB_ENTREE.Location = New System.Drawing.Point(168, 34)
        Me.TB_ENTREE.Name = "TB_ENTREE"
        Me.TB_ENTREE.Size = New System.Drawing.Size(240, 21)
        Me.TB_ENTREE.TabIndex = 15
        Me.TB_ENTREE.Text = "C:\"
        '
        'TB_SORTIE
        '
        Me.TB_SORTIE.BackColor = System.Drawing.Color.AliceBlue
        Me.TB_SORTIE.Enabled = False
        Me.TB_SORTIE.Location = New System.Drawing.Point(168, 134)
        Me.TB_SORTIE.Name = "TB_SORTIE"
        Me.TB_SORTIE.Size = New System.Drawing.Size(240, 21)
        Me.TB_SORTIE.TabIndex = 19
        Me.TB_SORTIE.Text = ""
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(14, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 26)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Emplacement du dossier contenant les SRT de sortie"
        '
        'F2_Options
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(476, 301)
        Me.Controls.Add(Me.SORTIE_TJ)
        Me.Controls.Add(Me.TB_SORTIE)
        Me.Controls.Add(Me.TB_ENTREE)
        Me.Controls.Add(Me.PARCOURIR_SORTIE)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ENTREE_TJ)
        Me.Controls.Add(Me.PARCOURIR_ENTREE)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DEFAUT)
        Me.Controls.Add(Me.FERMER)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "F2_Options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options Générales"
        Me.ResumeLayout(False)

    End Sub

End Class
