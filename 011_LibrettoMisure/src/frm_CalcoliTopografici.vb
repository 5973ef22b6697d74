Imports System.IO
Imports ArchPunti
Imports CubeDoc
Imports USBConnection
Imports System.Data.SQLite
Imports RefSystemDatum

Partial Public Class frm_CalcoliTopografici

  ' dichiara nella classe o nel modulo
  ' contenente la variabile accessibile a tutte le form
  Public Annulla As Boolean      ' boolean per chiusura
  ''' <summary>
  ''' Nothing until assigned.
  ''' </summary>
  Public TipoCalcolo As String   ' Ricorda se traversa (stazionamento) o emisfera Precedente

  Private ContaStazioni As Integer          'conta le stazioni calcolate
  Private ContaPunti As Integer             'conta i punti calcolati
  ''' <summary>
  ''' Used alongside ContaOrientamenti.
  ''' </summary>
  Private ListaOrientamenti() As Ori        'Lista orientamenti rilevati
  Private ContaOrientamenti As Integer
  ''' <summary>
  ''' Used alongside ContaStazioniPoligonale.
  ''' </summary>
  Private ListaStazioniPoliginale() As Traverse 'lista delle stazioni per calcolo poligonale
  Private ContaStazioniPoligonale As Integer
  Private PoligonaleVincolataAperta As Boolean
  Private PoligonaleVincolata As Boolean
  Private PoligonaleChiusa As Boolean
  Private myStream As StreamWriter
  Private RigheTab As Integer           ' Conta il numero totale di righe nelle tabelle
  ''' <summary>
  ''' Starts at 1, not 0.
  ''' </summary>
  Private NumTab As Short = 1           ' Conta il numero totale di stazioni        
  'Variabile read-write generica 
  Public ThpTempDir As String           ' se vuota trasferisce tutte se no le selezionate
  Public NomeLibretto As String         ' nome del libretto con path completo
  Public NomeReport As String           ' nome del report   con path completo
  Public ComeRappresento As Short       ' rappresenta enti puntuali lineari e multimediali 
  Private OrientamentoFuori As Boolean  ' passaggio orientam
  Public CalcoloDettaglioFine As Boolean
  Public CalcoloPoligonaleFine As Boolean
  Public CalcoloCalcoliVariFine As Boolean
  Public CalcoloReteFine As Boolean
  Public CartellaLavoroAttuale As String  ' indica cartella lavoro corrente
  Private chhReport As Integer = 200  ' altezza iniziale cresce quando passa in altri calcoli
  Private FileUndo As String
  Public ContaUndo As Integer      ' Conta il numero di operazioni per rieseguire
  Public EsistonoMedie As Boolean  'Verifica se medie allineament
  Public TestoMess As String       ' Visualizza un messaggio in caso di difficoltà 
  Public OperazioneMenu As String
  Public StriIntest As String      ' Stringa iniziale di intestazione
  Private ListaCalcolate() As Integer
  Private ctListaCalcolate As Integer

  'CalcoloDettaglio
  Public StartDetailStation As Integer
  Public StartDetailPoint As Integer
  Public StartDetailAzimut As Double
  Public StartDetailType As Short   ' 0=orientamento  1=punto 2=codice modulo 3=su punto già orientat

  ''' <summary>
  ''' These six extents are Doubles that start at 0, so a range taken from them includes 0 unless
  ''' they are first set from a real coordinate.
  ''' </summary>
  Private quotaminima As Double
  Private quotamassima As Double
  Private estminimo As Double
  Private estmassimo As Double
  Private nordminimo As Double
  Private nordmassimo As Double

  ''' <summary>
  ''' InitializeComponent creates the designer controls, which are Nothing until it runs, so any
  ''' further setup has to come after this call.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
  End Sub

End Class
