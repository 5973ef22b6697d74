Imports CubeDoc
Imports ArchPunti.SchedaPunto
Imports ArchPunti.Punti

Imports ThEditor.ThEdit
Imports AppShared.ThCube

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are public fields, so any code holding the form can overwrite them without any check.
    ''' String fields start as Nothing. In VB, s = "" is True for Nothing, but calling a member such
    ''' as Length on it throws NullReferenceException.
    ''' </summary>
    Public FileLibretto As String
    Public TipoOperazione As String
    Public CartellaLavoroAttuale As String
    ' un flag per indicare se inserire o meno i dati letti nel lavoro corrente
    Public InserisciInLavoro As Boolean
    Public CartellaFoto As String
    Public CartellaDB As String

    ''' <summary>
    ''' Short holds only -32,768 to 32,767. VB checks integer overflow by default, so assigning a
    ''' length of 40,000 here throws OverflowException instead of wrapping.
    ''' </summary>
    Dim LtestoMax As Short

    Dim Noclick As Boolean ' serve a non eseguire il codice durante visualizzazione form

    Dim RappresentazioneAngolarePrecedente As String

    ' flag atti a definire la rappresentazione dei numeri
    Dim ComeRappresento As Short
    Dim ComeRappresentoPre As Short

    ' definizione parametri libretto di stampa
    Public NomeReport As String
    Public AllReport As String  ' indica un report che comprende sia la definizione testata sia il dettaglio
    ''' <summary>
    ''' An array declared without bounds is Nothing until ReDim gives it a size, and indexing it
    ''' before that throws NullReferenceException. ContaReport is a separate field, and nothing in
    ''' these declarations ties it to the array's length.
    ''' </summary>
    Public ListaReport() As String
    Public ContaReport As Integer
    Public NomeReportDettaglio As String

    '   definizione dei layer per punti noti, stazioni e rilievi
    Public LayerPuntiNoti As String
    Public LayerPuntiStazione As String
    Public LayerPuntiDet As String

    ' definizione variabile che individuia il numero di lavoro da eliminare
    ''' <summary>
    ''' Boolean fields start False. A flag read before it is set behaves as "no".
    ''' </summary>
    Public InserimentoManuale As Boolean

    Private TrasferisceInLibretto As Boolean
    Private PuntoValido As Boolean

    ' definizioni di variabili di lavoro
    Public NomeLibretto As String
    Private Località As String
    Private Operatore As String
    Private Descrizione As String
    Private ScriveReport As Boolean
    Private Strumento As String
    Private SerialNumber As String
    ''' <summary>
    ''' The print date is kept as a String, not a Date. Ordering or comparing two values works on
    ''' characters, not on calendar dates.
    ''' </summary>
    Private DataStampa As String
    Private Nota1 As String
    Private Nota2 As String
    Private Nota3 As String
    Private Nota4 As String
    Private Nota5 As String
    Private Nota6 As String
    Private Nota7 As String
    Private Nota8 As String

    ''' <summary>
    ''' Like the other unbounded arrays, asse and Schiacciamento are Nothing until ReDim. A later
    ''' ReDim without Preserve discards every value already stored.
    ''' </summary>
    Private asse() As Double
    Private Schiacciamento() As Double
    Private EsistonoMedie As Boolean

    Private FileUndo As String
    ''' <summary>
    ''' These undo counters start at 0 with each new form instance, so any undo state kept in
    ''' FileUndo from a previous instance is not reflected in them.
    ''' </summary>
    Private ContaUndo As Integer
    Private UndoPuntiNoti As Integer
    Private UndoCalcolo As Integer
    Private InPuntiNoti As Boolean
    Private ContaUndoPoint As Integer   ' serve a memorizzare quale scan è da togliere
    Private CalcoloEseguito As Boolean

    Public ThpTempDir As String
    Public DefaultResDir As String

    ''' <summary>
    ''' A StreamWriter buffers its output. Text reaches the file only on Flush, Close or Dispose.
    ''' While the field holds an unclosed writer, the file stays open and other writers cannot open
    ''' it.
    ''' </summary>
    Private myStream As System.IO.StreamWriter
    ' variabili per la stampa
    Private RigheTab As Integer
    Private StriIntest As String
    Private ContaPuntiCoord As Integer
    Private ContaPunti As Integer
    Private ContaStazioni As Integer
    Private PuntoLibretto As String
    Private Bianco As Boolean
    Private ContaRigheG As Integer

    ' variabili per identificazione prestazioni eseguite
    Private NomeStazione As String
    ''' <summary>
    ''' Hstaz and HStazione (118) are distinct fields, as are QuotaStaz (107) and QuotaStazione
    ''' (119). Assigning one never updates its partner.
    ''' </summary>
    Private Hstaz As Double
    Private CodiceStazione As String = ""
    Private TipoStazione As Short
    ''' <summary>
    ''' The station coordinates are Double. A Single near 4,500,000 steps by 0.5, so it could not
    ''' keep a large projected coordinate to the millimetre. Double keeps about 15 to 16 significant
    ''' digits.
    ''' </summary>
    Private EstStaz As Double
    Private NordStaz As Double
    Private QuotaStaz As Double
    Private Latitudine As Double
    Private Longitudine As Double
    Private Altitudine As Double
    Private AttivoStazione As Short
    Private LunghezzaCampo As Short         'lunghezza del campo ne file delle prestazioni, non più usata
    ''' <summary>
    ''' Single keeps about 7 significant digits. Copying a Single into a Double later does not
    ''' restore the digits already rounded away.
    ''' </summary>
    Private EccTrasversale As Single
    ' variabili per dati di stazione
    Private EccOrizzontale As Single
    ''' <summary>
    ''' Temperatura and Pressione are Single as well, with the same 7-digit limit.
    ''' </summary>
    Private Temperatura As Single
    Private Pressione As Single
    Private HStazione As Double
    Private QuotaStazione As Double
    ' variabili per dati di collimazione
    Private LetturaOrizzontale As Double
    Private LetturaOmedia As Double
    Private LetturaVerticale As Double
    Private LetturaVmedia As Double
    Private DistanzaInclinata As Double
    Private DistanzaMedia As Double
    Private DtOrizzontale As Double
    Private Dislivello As Double
    Private CostantePrisma As Single
    ' variabili per dati delle coordinate punti
    Private SchedaPunto As Short
    Private PhotoPunto As Short
    Private StratoPunto As Short
    Private AttivoPunto As Short
    Private TipoPunto As Short
    Private Hprisma As Double
    Private CodicePunto As String = ""
    ''' <summary>
    ''' TempoMisura is text, not a Date or TimeSpan. Arithmetic on it needs an explicit parse first.
    ''' </summary>
    Private TempoMisura As String = ""

    ''' <summary>
    ''' CoordP is a public array. Arrays are reference types, so code outside the form that holds
    ''' this array sees every change made through the field, and the reverse. It is Nothing until
    ''' ReDim.
    ''' </summary>
    Public CoordP() As CtPunti
    Private IndGriglia() As IndGriD
    ''' <summary>
    ''' The array is Nothing until ReDim. contaFt is a separate Integer that starts at 0, and
    ''' nothing here keeps it equal to the array's length.
    ''' </summary>
    Dim LettureFuoriTolleranza() As FuoriTolleranza
    Dim contaFt As Integer
    Private NumeroOrdine As Short

    ''' <summary>
    ''' TotLibretti and NomeLib are declared independently. Nothing in these declarations ties the
    ''' count to the array's length.
    ''' </summary>
    Public TotLibretti As Integer
    Public NomeLib() As String

    Public NomeProdotto As String
    ''' <summary>
    ''' mDoc is Nothing until something assigns it. Any member access before that throws
    ''' NullReferenceException.
    ''' </summary>
    Public mDoc As CubeDocument
    Public StartDetailPoint As Integer
    Private PosPanel As Integer
    ' variabili per settaggio parametri del punto
    Public LayerPunto_1 As Short


    Public NomeFontPunto_1 As String
    ''' <summary>
    ''' Text height, offsets, symbol size and rotation are Single, with the same 7-digit precision
    ''' as the eccentricities.
    ''' </summary>
    Public HFontPunto_1 As Single
    Public offDxp_1 As Single
    Public offDyp_1 As Single
    Public ColoreTxtPunto_1 As Short
    Public ColoreSimbPunto_1 As Short
    Public DimSimbPunto_1 As Single
    Public RotSimbPunto_1 As Single
    Public SimboloPunto_1 As Short
    ''' <summary>
    ''' Annulla is public and starts False, so it reads as "not cancelled" until some code sets it.
    ''' </summary>
    Public Annulla As Boolean
    ' variabili per la selezione multipla dei punti nel datagridview
    Private selectedCellCount As Int32
    ''' <summary>
    ''' These Integers start at 0. Row 0 and column 0 are also valid DataGridView indexes, so a zero
    ''' here cannot by itself mean "nothing selected".
    ''' </summary>
    Private Cmin As Integer
    Private Cmax As Integer
    Private Rmin As Integer
    Private Rmax As Integer

    ' variabili per la selezione della colonna
    Private RigaClick As Integer
    Private ColonnaClick As Integer
    Private OperazioneMenu As String

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

End Class
