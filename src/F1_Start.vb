Option Explicit On 

Partial Public Class F1_Start
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer Generated Code "

    ''' <summary>
    ''' Every control field below stays Nothing until InitializeComponent assigns it, so setup code
    ''' that touches controls must come after that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed members are released only when disposing is True; on the finalizer path other
        ' objects may already be finalized and must not be touched.
        If disposing Then
            ' The container is Nothing when the form created no components, so this guard avoids a
            ' NullReferenceException.
            If Not (components Is Nothing) Then
                ' Disposing the container also disposes every component that was added to it.
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always frees its window handle and child controls,
        ' after the container has been disposed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields; assigning a new instance moves those
    ''' handlers to it and detaches them from the old one.
    ''' </summary>
    Friend WithEvents RTB As TexteRiche
    Friend WithEvents PC As System.Windows.Forms.PictureBox
    Friend WithEvents PLATINE As System.Windows.Forms.PictureBox
    Friend WithEvents OPTIONS As System.Windows.Forms.PictureBox
    Friend WithEvents QUITTER As System.Windows.Forms.PictureBox
    Friend WithEvents Infos As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents NB As System.Windows.Forms.GroupBox
    Friend WithEvents ORTHOG As System.Windows.Forms.GroupBox
    Friend WithEvents NB1 As System.Windows.Forms.PictureBox
    Friend WithEvents NB2 As System.Windows.Forms.PictureBox
    Friend WithEvents NB3 As System.Windows.Forms.PictureBox
    Friend WithEvents NB_OK As System.Windows.Forms.PictureBox
    Friend WithEvents NB_Annuler As System.Windows.Forms.PictureBox
    Friend WithEvents Lab_NB1 As System.Windows.Forms.Label
    Friend WithEvents Lab_NB2 As System.Windows.Forms.Label
    Friend WithEvents Lab_NB3 As System.Windows.Forms.TextBox
    Friend WithEvents PC_OPTIONS As System.Windows.Forms.PictureBox
    Friend WithEvents BarNB As System.Windows.Forms.ProgressBar
    Friend WithEvents PLATINE_OPTIONS As System.Windows.Forms.PictureBox
    Friend WithEvents Mail As System.Windows.Forms.PictureBox
    Friend WithEvents SAUVER As System.Windows.Forms.PictureBox
    Friend WithEvents RTBundo As System.Windows.Forms.PictureBox
    Friend WithEvents RTBredo As System.Windows.Forms.PictureBox
    Friend WithEvents RTBannuler As System.Windows.Forms.PictureBox

#End Region

    Private MaStringAnnulation As String
    Private Corr As Boolean 'Pour savoir si le texte a été corrigé par le dico de NetSpell
    Private TxtNonSauve As Boolean = False 'TRUE : Pour vérifier si le texte a été sauvegardé
    Private boutons_find As Boolean = False  ' TRUE : Pour vérifier si les boutons avancés du panel recherche sont visibles
    'FALSE : NON VISIBLE
    'Rubriques permettant de lancer un thread pour le spell Checking
    Friend EndSpellChecker As Boolean = False
    Dim Allumer As Boolean = True
    Dim Biper As Boolean = True

End Class
