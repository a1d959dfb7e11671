' Declares a form that edits a Cotisation and the controls for several billing panels, each with a
' reload button, a title label and decimal text boxes. Init rejects a null argument and stores the
' result of the argument's Copy. It reads the lock key from that object, subscribes to its
' DataStateChanged and PropertyChanged events, binds it to dBindCotisation, and then runs
' LoadCombos, MajAffiche and MajButtons in that order. Listeners are told of updates through the
' CotisationUpdated event.
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Imports GallaTor.Objets.Core
Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
    Implements IMajCotisationForm


    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class attach to these controls'
    ''' events.
    ''' </summary>
    Private WithEvents btnReloadFacturationBouclesNaisBovin As Krypton.Toolkit.KryptonButton
    Private WithEvents lblTitFacturationBouclesNaisBovin As Krypton.Toolkit.KryptonLabel
    Private WithEvents txtNbFactBouclesN98_BNAI As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents txtNbFactBoucles_BNAI As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents panFacturationBouclesN98 As Krypton.Toolkit.KryptonPanel
    Private WithEvents txtNbFactBouclesN98_BN98 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents btnReloadFacturationBouclesN98 As Krypton.Toolkit.KryptonButton
    Private WithEvents lblTitFacturationBouclesN98 As Krypton.Toolkit.KryptonLabel
    Private WithEvents panFacturationBouclesR2 As Krypton.Toolkit.KryptonPanel
    Private WithEvents txtNbFactBouclesR2_BREB As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents txtNbFactBouclesR2Conv_BREB As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents txtNbFactBouclesR2FDX_BREB As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents txtNbFactBouclesR2Elec_BREB As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents txtNbFactBouclesR2HDX_BREB As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents btnReloadFacturationR2 As Krypton.Toolkit.KryptonButton
    Private WithEvents lblTitFacturationBouclesR2 As Krypton.Toolkit.KryptonLabel
    Private WithEvents panFacturationBouclesR2Conv As Krypton.Toolkit.KryptonPanel
    Private WithEvents txtNbFactBouclesR2Conv_BR2C As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents btnReloadFacturationR2Conv As Krypton.Toolkit.KryptonButton
    Private WithEvents lblTitFacturationBouclesR2Conv As Krypton.Toolkit.KryptonLabel
    Private WithEvents panFacturationVeauxCPB As Krypton.Toolkit.KryptonPanel
    Private WithEvents txtNbFactVeauxCPB As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents btnReloadVeauxCPB As Krypton.Toolkit.KryptonButton
    Private WithEvents lblTitFacturationVeauxCPB As Krypton.Toolkit.KryptonLabel

    Private _MajAfficheOngletsRunning As Boolean = False
    Public Event CotisationUpdated As EventHandler(Of CotisationUpdatedEventArgs) Implements IMajCotisationForm.CotisationUpdated
    ''' <summary>
    ''' Raises CotisationUpdated with the form as sender; in Visual Basic, RaiseEvent does nothing
    ''' when no handler is attached.
    ''' </summary>
    Private Sub OnCotisationUpdated(e As CotisationUpdatedEventArgs)
        RaiseEvent CotisationUpdated(Me, e)
    End Sub

    ''' <summary>
    ''' The service provider goes to the base form before InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Shadows hides the base Init, so a call through a BaseForm reference reaches the base member,
    ''' while a call through IMajCotisationForm reaches this one.
    ''' </summary>
    Public Shadows Sub Init(cotis As Cotisation) Implements IMajCotisationForm.Init
        Me._ModeSpecial = False

        If cotis Is Nothing Then Throw New ArgumentNullException(NameOf(cotis))

        _Cotisation = cotis.Copy
        ' The lock key comes from the stored object, so it matches the instance that is observed
        ' and bound.
        _CotisationDataStateLockKey = _Cotisation.LockDateStateValue
        ' The handlers are attached before DataSource is set, so any events raised during binding,
        ' combo loading or display updates reach them.
        AddHandler _Cotisation.DataStateChanged, AddressOf _Cotisation_DataStateChanged
        AddHandler _Cotisation.PropertyChanged, AddressOf _Cotisation_PropertyChanged
        dBindCotisation.DataSource = _Cotisation
        LoadCombos()
        MajAffiche()
        MajButtons()

    End Sub


    ''' <summary>
    ''' Auto-implemented property that defaults to False.
    ''' </summary>
    Public Property LectureSeule As Boolean = False Implements IMajCotisationForm.LectureSeule


    Private _Disposed As Boolean = False
End Class
End Namespace
