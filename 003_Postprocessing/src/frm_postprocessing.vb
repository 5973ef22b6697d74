Imports System.IO
Imports System.Windows.Forms.DataGridView

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_postprocessing
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGridViewCheckBoxColumn4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmb_satelliti As System.Windows.Forms.ComboBox
    Friend WithEvents btn_salvaconfigurazione As System.Windows.Forms.Button
    Friend WithEvents lst_satelliti As System.Windows.Forms.Label
    Friend WithEvents pct_eliminatutteconfigurazioni As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents pct_eliminaconfigurazione As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_satelliteselezionato As System.Windows.Forms.Label
    Friend WithEvents btn_disabilita As System.Windows.Forms.Button
    Friend WithEvents btn_abilita As System.Windows.Forms.Button
    Friend WithEvents txt_satelliteselezionato As System.Windows.Forms.TextBox

    'Vettore di classi pp(PuntoNav)
    Public PostProcessPoint() As pp

    'Booleana che pemette di capire se è stato premuto il tasto Annulla
    Public Annulla As Boolean

    'Cartella di Lavoro di Postprocessing
    Public CartellaLavoroAttuale As String

    'Numero di file di Log Presenti nella cartella uscita
    Dim NumeroFileLog As Integer

    'Variabile stringa per salvare l'estensione dei file registrati Emlid
    Public StrEstr() As String

    'Variabile stringa per individuare le cartelle temporanee
    Public ThpTempDir As String

    'Lista con tutti le cartelle temporenee
    Dim ListaLog() As String

    'Creazione delle variabili su cui lavorare con i dati binari
    Dim binary_r As BinaryReader
    ''' <summary>
    ''' As form fields, the reader and the stream stay open across method calls until code closes
    ''' them, and that holds the file open in the meantime.
    ''' </summary>
    Dim Rw As IO.FileStream

    'Istruzioni per la definizione del tempo minimo e massimo di acquisizione
    Public WeekMin, WeekMax As Integer
    ''' <summary>
    ''' Times are held as a week number plus seconds, so comparing two instants means comparing the
    ''' weeks first and using the seconds only when the weeks are equal.
    ''' </summary>
    Public SecMax, SecMin As Double

    'Stringa che memorizza il rinex della stazione Base
    Dim RinexBaseObs As String

    'Stringa che individua il nome radice del file da post-processare
    Dim RinexBaseRadice As String

    'Booleana che individua la fine delle procedure di postprocessing
    Dim ProceduraTerminata As Boolean

    'Booleana che individua l'interruzione delle procedure di postprocessing
    Dim InterrompeCalcolo As Boolean

    'Variabile che permette di individuare se sostituire le stazioni con il file GPS
    Public SostituirePuntiGPS As Boolean
    ''' <summary>
    ''' This is only meaningful together with SostituirePuntiGPS.
    ''' </summary>
    Public NuovoLibrettoGPS As String

    'Lista Librettio
    Public EstensioneNomi As String
    ''' <summary>
    ''' Array fields declared without a size, such as this one, PostProcessPoint, StrEstr and
    ''' ListaLog, are Nothing until they are assigned or resized. Looping over one of them before
    ''' that raises an exception.
    ''' </summary>
    Public NomiLibretti As String()

    'Stringa che identifica il nome della Base in uso
    ''' <summary>
    ''' The base position is held both as X, Y, Z and as latitude, longitude and height. Nothing
    ''' here ties the two sets together, so changing one set means updating the other as well.
    ''' </summary>
    Public BGeocentricaX As Double
    Public BGeocentricaY As Double
    Public BGeocentricaZ As Double
    Public BGeoLat As Double
    Public BGeoLon As Double
    Public BGeoAlt As Double
    'Settaggio del DataGrid per l'editing della base
    Dim DhB, DeB, DnB As Double

    'ComboBox impostazione Monitor Calcolo
    Private TipoCalcolo As String
    Private TipoSoluzione As Short
    ''' <summary>
    ''' These flags are copies of the checkbox states held in separate fields. They can differ from
    ''' what the controls show until they are read again.
    ''' </summary>
    Private ckbGPS As Boolean
    Private ckbGlonas As Boolean
    Private ckbGalileo As Boolean
    Private ckbBeidou As Boolean
    Private ckbQzs As Boolean
    Private ckbSbas As Boolean
    Private SatVal As Integer
    Private ConfiguraCalcolo As String
    Private ConfiguraFrequenze As String
    Private ConfiguraSegnaleRumore As String
    Private ckbCode As Boolean
    Private ckbBase As Boolean
    Private ckbPrecise As Boolean
    Private ckbL1 As Boolean
    Private ckbL2 As Boolean
    Private ckbL5 As Boolean
    ''' <summary>
    ''' The elevation and noise thresholds are whole numbers, so a fractional value cannot be held.
    ''' MinRatio is the only threshold here that keeps a fraction.
    ''' </summary>
    Private MinElevation As Integer
    Private MinRatio As Double
    Private MinNoise As Integer
    Private ckbRoverSN As Boolean
    Private ckbBaseSN As Boolean

    'Booleana per l'impostazione della string di comando relativa al processamento con una sola configurazione
    Private RigheStaticConf As Integer
    ''' <summary>
    ''' The number of lines is kept apart from the array. It must be updated together with the
    ''' array, because the array stays Nothing until it is assigned and reading its length before
    ''' then throws.
    ''' </summary>
    Private ListaStaticConf() As String
    Private RigheKinematicConf As Integer
    Private ListaKinematicConf() As String
    'Booleana processameno un file per Punto
    Private UnFilePerPunto As Boolean
    Private AccessoSistema As Boolean

    'Acquisizione dell combo relativi alla gestione della seconda parte
    Private TipoCalcoloP As String
    ''' <summary>
    ''' This set mirrors the first-part fields one for one. A setting added to one set needs a
    ''' matching field here, or the two parts will run with different options.
    ''' </summary>
    Private TipoSoluzioneP As Short
    Private ckbGPSP As Boolean
    Private ckbGlonasP As Boolean
    Private ckbGalileoP As Boolean
    Private ckbBeidouP As Boolean
    Private ckbQzsP As Boolean
    Private ckbSbasP As Boolean
    Private ckbCodeP As Boolean
    Private ckbBaseP As Boolean
    Private ckbPreciseP As Boolean
    Private ckbL1P As Boolean
    Private ckbL2P As Boolean
    Private ckbL5P As Boolean
    Private MinElevationP As Integer
    Private MinRatioP As Double
    Private MinNoiseP As Integer
    ''' <summary>
    ''' The GLONASS and BeiDou ambiguity choices exist only in this second set and have no
    ''' counterpart among the first-part fields above.
    ''' </summary>
    Private cmbGlonasAmb As String
    Private cmbBeidouAmb As String

    'Variabile che memorizza il punto da selezionare
    Private PuntoSelezionato As Integer
    ''' <summary>
    ''' Both start at 0, which is also the first valid row or point index, so 0 cannot stand for
    ''' "nothing selected" unless some other flag says so.
    ''' </summary>
    Private RigaSelezionata As Integer

    'Variabiile che memorizza l'azione da trasmettere al sottoprogramma Configura Calcolo
    Private AzioneCalcolo As Short
    ''' <summary>
    ''' This defaults to False until set.
    ''' </summary>
    Private inTabella As Boolean

    'Variabili che memerizzano la soluzione Fixed, Float, Single e dGPS
    Private ContaFixed As Integer
    Private ContaFloat As Integer
    Private ContaSbas As Integer
    Private ContaDgps As Integer
    Private ContaSingle As Integer
    Private Contappp As Integer
    Private ContaND As Integer

    'Svettore di stringhe per memorizzare i file Rinex output
    Private RinexOutput() As String
    ''' <summary>
    ''' This counter is separate from RinexOutput and must not exceed its upper bound. RinexOutput
    ''' stays Nothing until it is first sized.
    ''' </summary>
    Private CtRinex As Integer

    'Modifiche Ricalcola
    Dim mDoc As CubeDoc.CubeDocument
    Dim mRefSys As CubeDoc.CubeRefSys
    Dim mRefSysParams As CubeDoc.CubeRefSys.RefSysParams

End Class
