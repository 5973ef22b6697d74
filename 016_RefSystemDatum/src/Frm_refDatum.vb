' Declares the controls and per-instance state of a Windows Forms dialog, plus the Dispose
' override that releases its designer components. The controls include buttons, panels holding
' groups of radio buttons, list boxes, a combo box, labels, picture boxes, group boxes and many
' text boxes. The state fields hold selected names, a SQLite connection with its command and
' reader, a parameters object and several flags. Of these fields, only one Boolean is public, so
' outside code can read it.
Option Explicit On

Imports System.Data.SQLite


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_refDatum
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses. If one of
    ''' these fields is assigned a new control, those handlers move to the new instance.
    ''' </summary>
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents PanelGrigliati As System.Windows.Forms.Panel
    Friend WithEvents PanelETRF As System.Windows.Forms.Panel
    Friend WithEvents RadioButton2000_89 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton89_2000 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDaETRF As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDaWGS84 As System.Windows.Forms.RadioButton
    Friend WithEvents PanelWGS84 As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonGeografiche As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBoxProiezione As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonGeocentriche As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCartesiane As System.Windows.Forms.RadioButton
    Friend WithEvents LabelSelezione As System.Windows.Forms.Label
    Friend WithEvents ListBoxMinMax As System.Windows.Forms.ListBox
    Friend WithEvents listaGrigliati As System.Windows.Forms.ListBox
    Friend WithEvents LabelGrigliati As System.Windows.Forms.Label
    Friend WithEvents PanelCatasto As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxRipristina As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxCancella As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxContenitore As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonConferma As System.Windows.Forms.Button
    Friend WithEvents TextBoxNome As System.Windows.Forms.TextBox
    Friend WithEvents LabelNome As System.Windows.Forms.Label
    Friend WithEvents TextBoxNord As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEst As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLongitudineSecondi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLongitudinePrimi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLongitudineGradi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLatitudineSecondi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLatitudinePrimi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLatitudineGradi As System.Windows.Forms.TextBox
    Friend WithEvents LabelNord As System.Windows.Forms.Label
    Friend WithEvents LabelEst As System.Windows.Forms.Label
    Friend WithEvents LabelLongitudine As System.Windows.Forms.Label
    Friend WithEvents LabelLatitudine As System.Windows.Forms.Label
    Friend WithEvents GroupBoxOrientamento As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonCastanea As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonGenova As System.Windows.Forms.RadioButton
    Friend WithEvents ListBoxOrigini As System.Windows.Forms.ListBox
    Friend WithEvents LabelOrigini As System.Windows.Forms.Label
    Friend WithEvents ButtonGrigliato As System.Windows.Forms.Button
    Friend WithEvents PanelOrigine As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonETRF2000 As System.Windows.Forms.RadioButton
    Friend WithEvents ETRF89 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' These fields keep their default values until assigned: Nothing for objects and strings,
    ''' False for Booleans and 0 for the Integer.
    ''' </summary>
    Private SysDatum As SyDa
    Private NomeGeoide As String
    ''' <summary>
    ''' Connection, reader and command are held at form level, so every method of the form shares
    ''' one instance of each rather than creating its own per call.
    ''' </summary>
    Private SQLConn As SQLiteConnection
    Private SQLdr As SQLiteDataReader
    Private SQLcmd As SQLiteCommand
    Private IDCountry As String
    Private mParams As RefDatumDlgParams

    Private noCheck As Boolean


    Private NomeSys As String
    Private NomeDatum As String
    Private NomeProiezione As String
    Private NomeGrigliato As String
    Private NomeZonaCatasto As String

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is assigned or ReDim'd. Indexing
    ''' it before then throws NullReferenceException.
    ''' </summary>
    Private IdNameC() As String
    ''' <summary>
    ''' Public, unlike every other state field here, so code holding a reference to the form can
    ''' read it from outside the class.
    ''' </summary>
    Public Annulla As Boolean
    Private VieneDaPaginaCatasto As Boolean
    Private GrigliatoSelezionato As String
    Private Cambiato As Boolean
    Private LineaSelezionata As Integer

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components throws, so the
        ' form's own resources are still released.
        Try
            ' disposing is False on the finalizer path, so components are released only on an
            ' explicit Dispose. The IsNot Nothing check covers the case where components was never
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
