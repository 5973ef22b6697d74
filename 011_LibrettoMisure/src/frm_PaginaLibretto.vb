' Partial Windows Forms dialog that declares the controls and the working state for one page of a
' measurement booklet. The page holds a station (name, instrument height, info text,
' Est/Nord/Quota) and a measured point with direct and reverse readings of three quantities.
' Dispose pairs the designer's components container with the base form cleanup. The fields hold
' the values being edited, a parallel set of _attuale copies, and public flags that outside code
' can read or set. The only constructor runs InitializeComponent and nothing else.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PaginaLibretto
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components container throws,
        ' so the form's own resources are still released.
        Try
            ' Components are disposed only on an explicit Dispose call (disposing True), not
            ' during finalization; the Nothing check covers a form whose container was never
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers with Handles clauses attach to these controls; assigning a new
    ''' control to one of these fields moves its handlers to the new control.
    ''' </summary>
    Friend WithEvents RadioButtonCalcolate As RadioButton
    Friend WithEvents RadioButtonProvvisorie As RadioButton
    Friend WithEvents txt_quota As TextBox
    Friend WithEvents lbl_quota As Label
    Friend WithEvents txt_nord As TextBox
    Friend WithEvents lbl_nord As Label
    Friend WithEvents txt_est As TextBox
    Friend WithEvents lbl_est As Label
    Friend WithEvents txt_strato As TextBox
    Friend WithEvents lbl_strato As Label
    Friend WithEvents PanelStazione As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents RadioButtonNoteStazione As RadioButton
    Friend WithEvents RadioButtonCalcolateStazione As RadioButton
    Friend WithEvents RadioButtonProvvisorieStazione As RadioButton
    Friend WithEvents txt_quotaStazione As TextBox
    Friend WithEvents lbl_quotaStazione As Label
    Friend WithEvents txt_nordStazione As TextBox
    Friend WithEvents lbl_nordStazione As Label
    Friend WithEvents txt_estStazione As TextBox
    Friend WithEvents lbl_estStazione As Label
    Friend WithEvents txt_infostazione As TextBox
    Friend WithEvents lbl_infoStazione As Label
    Friend WithEvents txt_Hstrumentale As TextBox
    Friend WithEvents lbl_Hstrumentale As Label
    Friend WithEvents txt_nomestazione As TextBox
    Friend WithEvents lbl_nomestazione As Label
    Friend WithEvents PictureBoxRipristina As PictureBox
    Friend WithEvents PictureBoxParametriLibretto As PictureBox
    Friend WithEvents txt_date As TextBox
    Friend WithEvents lbl_date As Label
    Friend WithEvents PictureBoxCancellaPunto As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents PictureBoxCancellaStazione As PictureBox
    Friend WithEvents PanelPunto As Panel
    Friend WithEvents pct_infoStazione As PictureBox
    Friend WithEvents pct_infoPunto As PictureBox

    ''' <summary>
    ''' Public fields, so code outside the form can set them before showing it or read them
    ''' afterwards.
    ''' </summary>
    Public Istaz As Integer, Ipnt As Integer
    Public ComeRappresento As Short    '= 0 le quote saranno calcolate    -     = 1 le quote saranno note
    ''' <summary>
    ''' All these public Boolean flags start False, and none is set anywhere in this class.
    ''' </summary>
    Public Annulla As Boolean
    Public ModificaStazione As Boolean
    Public PaginaModificata As Boolean
    Public ModificaPuntoSemplice As Boolean
    Public ModificaPuntoControllo As Boolean
    Public CancellaStazione As Boolean
    Public CancellaPunto As Boolean
    Public EsistonoMedie As Boolean
    Public InserimentoManuale As Boolean
    Public Inserimentolinea As Boolean
    Public AggiungeLinea As Boolean
    Public nuovoInserimento As Boolean
    ''' <summary>
    ''' The eleven private Focus flags start False and can be read or changed only from inside this
    ''' class.
    ''' </summary>
    Private FocusLoD As Boolean
    Private FocusLoR As Boolean
    Private FocusLvD As Boolean
    Private FocusLvR As Boolean
    Private FocusDtD As Boolean
    Private FocusDtR As Boolean
    Private FocusCPrisma As Boolean
    Private FocusEccO As Boolean
    Private FocusECCT As Boolean
    Private FocusTp As Boolean
    Private FocusPr As Boolean
    ''' <summary>
    ''' Short with default 0; it has a twin in TipoStazione_attuale.
    ''' </summary>
    Private TipoStazione As Short

    ' VARIABILI PRESETTATE PUNTO
    Public NomePunto As String = ""
    ''' <summary>
    ''' Each of LO, LV and DT has diritta, rovescia, media, corretta and calcolo values, and only
    ''' the media value is Public.
    ''' </summary>
    Public HpPunto As Double
    Public InfoPunto As String = ""
    Private LOdiritta As Double
    Private LOrovescia As Double
    Public LOmedia As Double
    Private LOcorretta As Double
    Private LOcalcolo As Double
    Private LVdiritta As Double
    Private LVrovescia As Double
    Public LVmedia As Double
    Private LVcorretta As Double
    Private LVcalcolo As Double
    Private DTdiritta As Double
    Private DTrovescia As Double
    Public DTmedia As Double
    Private DTcorretta As Double
    Private DTcalcolo As Double
    ''' <summary>
    ''' Point coordinates and station coordinates are separate Doubles, all starting at 0.
    ''' </summary>
    Private Est As Double
    Private Nord As Double
    Private Quota As Double
    Private EstStaz As Double
    Private NordStaz As Double
    Private QuotaStazione As Double

    'coordinate stazione
    Public NomeStazione As String
    ''' <summary>
    ''' NomeStazione starts as Nothing while infostazione starts as an empty string, so string
    ''' handling of the name must allow for Nothing.
    ''' </summary>
    Public HStazione As Double
    Public infostazione As String = ""

    'PREPARAZINE VARIABILI PER PULSANTE RIPRISTINA
    Private EstStaz_attuale As Double
    Private NordStaz_attuale As Double
    Private QuotaStazione_attuale As Double


    ''' <summary>
    ''' Each _attuale field mirrors a working field with the same stem, so a new working field that
    ''' must be kept in step needs its own twin here. DTcalcolo's twin is spelled
    ''' DTcalcolo_attualee.
    ''' </summary>
    Private NomeStazione_attuale As String
    Private HStazione_attuale As Double
    Private infostazione_attuale As String = ""
    Private TipoStazione_attuale As Short

    'coordinate punto
    Private NomePunto_attuale As String
    Private HpPunto_attuale As Double
    Private InfoPunto_attuale As String
    Private CodicePunto_attuale As String
    Private LOdiritta_attuale As Double
    Private LOrovescia_attuale As Double
    Private LOmedia_attuale As Double
    Private LOcorretta_attuale As Double
    Private LOcalcolo_attuale As Double
    Private LVdiritta_attuale As Double
    Private LVrovescia_attuale As Double
    Private LVmedia_attuale As Double
    Private LVcorretta_attuale As Double
    Private LVcalcolo_attuale As Double
    Private DTdiritta_attuale As Double
    Private DTrovescia_attuale As Double
    Private DTmedia_attuale As Double
    Private DTcorretta_attuale As Double
    Private DTcalcolo_attualee As Double
    Private DtOrizzontale_attuale As Double
    Private Dislivello_attuale As Double
    Private Temperatura_attuale As Single
    Private Pressione_attuale As Single
    Private EccTrasversale_attuale As Single
    Private EccOrizzontale_attuale As Single
    Private CostantePrisma_attuale As Single
    Private TipoPunto_attuale As Short
    Private Est_attuale As Double
    Private Nord_attuale As Double
    Private Quota_attuale As Double
    Private tempoMisura_attuale As String


    'VARIABILI A LIVELLO PUNTO
    Private CodicePunto As String = ""
    Private DtOrizzontale As Double
    Private Dislivello As Double
    Private Temperatura As Single
    Private Pressione As Single
    Private EccTrasversale As Single
    Private EccOrizzontale As Single
    Private CostantePrisma As Single
    Private TipoPunto As Short
    ''' <summary>
    ''' Latitudine, Longitudine, Altitudine, SchedaPunto, PhotoPunto, StratoPunto, AttivoPunto,
    ''' Fuori and ConfermaCarattere have no _attuale twin.
    ''' </summary>
    Private Latitudine As Double
    Private Longitudine As Double
    Private Altitudine As Double
    Private SchedaPunto As Double
    Private PhotoPunto As Short
    ''' <summary>
    ''' StratoPunto is the only point-level number that starts at 1 rather than 0.
    ''' </summary>
    Private StratoPunto As Short = 1
    Private AttivoPunto As Short
    Private TempoMisura As String = ""
    Private Fuori As Boolean
    Private ConfermaCarattere As Boolean
    ''' <summary>
    ''' Public counter starting at 0.
    ''' </summary>
    Public ContaUndo As Integer

    ''' <summary>
    ''' Designer-generated forms need InitializeComponent in the constructor, and any setup added
    ''' here must come after that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
