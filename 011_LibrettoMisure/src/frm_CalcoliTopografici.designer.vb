<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CalcoliTopografici
  Inherits System.Windows.Forms.Form

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  Friend WithEvents btnAnnulla As System.Windows.Forms.Button
  Friend WithEvents btnAvanti As System.Windows.Forms.Button
  Friend WithEvents PanelPoligonale As System.Windows.Forms.Panel
  Friend WithEvents pct_trasferisceTutte As System.Windows.Forms.PictureBox
  Friend WithEvents lbl_vertici As System.Windows.Forms.Label
  Friend WithEvents lst_vertici As System.Windows.Forms.ListBox
  Friend WithEvents lbl_stazioni As System.Windows.Forms.Label
  Friend WithEvents lst_stazioni As System.Windows.Forms.ListBox
  Friend WithEvents PanelTipo As System.Windows.Forms.Panel
  Friend WithEvents lbl_tipo As System.Windows.Forms.Label
  Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
  Friend WithEvents cbx_calcolaQuote As System.Windows.Forms.CheckBox
  Friend WithEvents pct_cancellaselezionato As System.Windows.Forms.PictureBox
  Friend WithEvents lbl_istruz As System.Windows.Forms.Label
  Friend WithEvents cbx_compensaQuote As System.Windows.Forms.CheckBox
  Friend WithEvents pct_cancellaTutto As System.Windows.Forms.PictureBox
  Friend WithEvents PanelCalcoliVari As System.Windows.Forms.Panel
  Friend WithEvents gpb_exCentro As System.Windows.Forms.GroupBox
  Friend WithEvents gpb_intersezioneInversa As System.Windows.Forms.GroupBox
  Friend WithEvents CheckBoxQ3 As System.Windows.Forms.CheckBox
  Friend WithEvents btnInversa As System.Windows.Forms.Button
  Friend WithEvents gpb_intersezioneDiretta As System.Windows.Forms.GroupBox
  Friend WithEvents CheckBoxQ2 As System.Windows.Forms.CheckBox
  Friend WithEvents btnDiretta As System.Windows.Forms.Button
  Friend WithEvents CheckBoxQ1 As System.Windows.Forms.CheckBox
  Friend WithEvents btnCalcolaexCentro As System.Windows.Forms.Button
  Friend WithEvents txt_distanza2 As System.Windows.Forms.TextBox
  Friend WithEvents txt_lo2 As System.Windows.Forms.TextBox
  Friend WithEvents txt_quota2 As System.Windows.Forms.TextBox
  Friend WithEvents txt_nord2x4 As System.Windows.Forms.TextBox
  Friend WithEvents txt_est2 As System.Windows.Forms.TextBox
  Friend WithEvents rdb2 As System.Windows.Forms.RadioButton
  Friend WithEvents lbl_distanz2 As System.Windows.Forms.Label
  Friend WithEvents lbl_lo2 As System.Windows.Forms.Label
  Friend WithEvents lbl_quota2 As System.Windows.Forms.Label
  Friend WithEvents lbl_nord2 As System.Windows.Forms.Label
  Friend WithEvents lbl_est2 As System.Windows.Forms.Label
  Friend WithEvents txt_dt1 As System.Windows.Forms.TextBox
  Friend WithEvents txt_lo1 As System.Windows.Forms.TextBox
  Friend WithEvents txt_quota1 As System.Windows.Forms.TextBox
  Friend WithEvents txt_nord1 As System.Windows.Forms.TextBox
  Friend WithEvents txt_est1 As System.Windows.Forms.TextBox
  Friend WithEvents rdb_1 As System.Windows.Forms.RadioButton
  Friend WithEvents lbl_distanza1 As System.Windows.Forms.Label
  Friend WithEvents lbl_lo1 As System.Windows.Forms.Label
  Friend WithEvents lbl_quota1 As System.Windows.Forms.Label
  Friend WithEvents lbl_nord1 As System.Windows.Forms.Label
  Friend WithEvents lbl_est1 As System.Windows.Forms.Label
  Friend WithEvents PanelDettaglio As System.Windows.Forms.Panel
  Friend WithEvents lbl_nonCalcolate As System.Windows.Forms.Label
  Friend WithEvents lst_nonCalcolate As System.Windows.Forms.ListBox
  Friend WithEvents PanelRete As System.Windows.Forms.Panel
  Friend WithEvents ckb_sqm As System.Windows.Forms.CheckBox
  Friend WithEvents lbl_dacalcolare As System.Windows.Forms.Label
  Friend WithEvents lbl_puntinoti As System.Windows.Forms.Label
  Friend WithEvents lst_puntidacalcolare As System.Windows.Forms.ListBox
  Friend WithEvents lst_puntinoti As System.Windows.Forms.ListBox
  Friend WithEvents gpb_precisioni As System.Windows.Forms.GroupBox
  Friend WithEvents gpb_assegnate As System.Windows.Forms.GroupBox
  Friend WithEvents gpb_simulazione As System.Windows.Forms.GroupBox
  Friend WithEvents lbl_peso As System.Windows.Forms.Label
  Friend WithEvents txt_peso As System.Windows.Forms.TextBox
  Friend WithEvents ckb_simulazione As System.Windows.Forms.CheckBox
  Friend WithEvents txt_angoli As System.Windows.Forms.TextBox
  Friend WithEvents txt_distanzePPM As System.Windows.Forms.TextBox
  Friend WithEvents txt_distanzeK As System.Windows.Forms.TextBox
  Friend WithEvents btn_assegna As System.Windows.Forms.Button
  Friend WithEvents lbl_Angolo As System.Windows.Forms.Label
  Friend WithEvents lbl_distanzePPM As System.Windows.Forms.Label
  Friend WithEvents lbl_DistanzeK As System.Windows.Forms.Label
  Friend WithEvents btn_annullaValore As System.Windows.Forms.Button
  Friend WithEvents btn_visualizza As System.Windows.Forms.Button
  Friend WithEvents btn_trasferisce As System.Windows.Forms.Button
  Friend WithEvents btn_report As System.Windows.Forms.Button
  Friend WithEvents lbl_avvisoOrientamenti As System.Windows.Forms.Label
  Friend WithEvents Lbl_avvisoStazioniNonCalcolate As System.Windows.Forms.Label
  Friend WithEvents btn_conferma As System.Windows.Forms.Button
  Friend WithEvents PictureBoxParametriLibretto As System.Windows.Forms.PictureBox
  Friend WithEvents btn_ripete As System.Windows.Forms.Button
  Friend WithEvents txt_quota_minmax As System.Windows.Forms.TextBox
  Friend WithEvents lbl_quota_minmax As System.Windows.Forms.Label
  Friend WithEvents txt_nord_minmax As System.Windows.Forms.TextBox
  Friend WithEvents lbl_nord_minmax As System.Windows.Forms.Label
  Friend WithEvents txt_est_minmax As System.Windows.Forms.TextBox
  Friend WithEvents lbl_est_minmax As System.Windows.Forms.Label
  Friend WithEvents lst_stazioniIndirizzi As ListBox
  Friend WithEvents lst_verticiIndirizzi As ListBox
  Friend WithEvents cbx_considetaUTM As CheckBox
End Class
