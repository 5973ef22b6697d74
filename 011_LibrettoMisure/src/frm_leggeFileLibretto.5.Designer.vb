Imports System.Math
Partial Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form
#Region " Codice generato da Progettazione Windows Form "

    Friend WithEvents PictureBoxUndo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btnIndietro As System.Windows.Forms.Button
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PanelMisureFuoriTolleranza As System.Windows.Forms.Panel
    Friend WithEvents btnEsceFT As System.Windows.Forms.Button
    Friend WithEvents btnConfermaRicerca As System.Windows.Forms.Button
    Friend WithEvents lbl_FuriTolleranza As System.Windows.Forms.Label
    Friend WithEvents btn_fuoriTolleranza As System.Windows.Forms.Button
    Friend WithEvents lbl_listaStazioni As System.Windows.Forms.Label
    Friend WithEvents cmb_stazioni As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripMenuRinominaPuntiOsservati As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelTesta As System.Windows.Forms.Panel
    Friend WithEvents btn_nuovaOsservazione As System.Windows.Forms.Button
    Friend WithEvents btn_fineInserimentoManuale As System.Windows.Forms.Button
    Friend WithEvents btn_NuovaStazione As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuInserireOsservazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuAggiungeOsservazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuManuale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuIExpGSI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuGSI16bit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuGSI8bit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemExpIDX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_serialnumber As System.Windows.Forms.TextBox
    Friend WithEvents lbl_serialNumber As System.Windows.Forms.Label
#End Region

    Public Structure CtPunti
        Public Nome As String
        Public Cx As Double
        Public Cy As Double
        Public Cz As Double
        Public dx As Double
        Public dy As Double
        Public dz As Double
        Public Info As String
        Public IndS As Integer
        Public IndP As Integer
        Public Tipo As Short
    End Structure

    Private Structure FuoriTolleranza
        Public Stazione As String
        Public IndStazione As Integer
        Public NumeroOrdine As Short
        Public Punto As String
        Public IndPunto As Integer
        Public TipoMisura As Byte
    End Structure

    Private Structure IndGriD
        Public stazione As Integer
        Public punto As Integer
    End Structure
End Class
