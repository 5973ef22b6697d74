' Backs the datum dialog's cancel step, which undoes one level per click. The constructor keeps
' the caller's parameters and strips the Cancel button's DialogResult. The first visible panel
' among PanelCont, PanelCatasto and PanelGrigliati is closed, and its setting in mParams is
' cleared. Only when none is open does the handler close the reader and connection, set Annulla
' and hide the form.
Imports System.Data.SQLite
Imports AppShared

Partial Public Class Frm_refDatum
    Inherits System.Windows.Forms.Form

    Dim LonUTM As Double = 9.5
    Dim LatUTM As Double = 45

    Public DaDoveViene As String = ""
    Public Sub New(ByVal ioParams As RefDatumDlgParams)
        mParams = ioParams
        InitializeComponent()
        ' Mono closes a modal form as soon as a button with a DialogResult is clicked, before its
        ' handler runs (CancelButton gives btnAnnulla Cancel), so BtnAnnulla_Click decides alone.
        btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.None
    End Sub

    Private Sub BtnAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAnnulla.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.None

        noCheck = False

        If Me.PanelCont.Visible = True Then
            Me.PanelCont.Visible = False
            PanelModifica.Visible = False
            Exit Sub
        End If

        If Me.PanelCatasto.Visible = True Then

            mParams.SistemaRiferimento.ProiezioneCatastoItaliano = ""

            ' With Italy chosen and the name from message 10412 or 10413 selected, the name falls
            ' back to the first list entry.
            If Me.PanelGrigliati.Visible = False AndAlso (ComboBoxCoumtry.Text = "Italy" And (ComboBoxNomi.Text = MsgLoader.GetMsg(10412) Or ComboBoxNomi.Text = MsgLoader.GetMsg(10413))) Then
                ComboBoxNomi.Text = CStr(ComboBoxNomi.Items(0))
            End If

            Me.PanelCatasto.Visible = False
            Exit Sub
        End If

        If Me.PanelGrigliati.Visible = True Then
            mParams.SistemaRiferimento.GrigliatoPaese = ""
            Me.PanelGrigliati.Visible = False
            VieneDaPaginaCatasto = False
            If ComboBoxCoumtry.Text = "Italy" And (ComboBoxNomi.Text = MsgLoader.GetMsg(10412) Or ComboBoxNomi.Text = MsgLoader.GetMsg(10413)) Then
                ComboBoxNomi.Text = CStr(ComboBoxNomi.Items(0))
            End If
            Exit Sub
        End If

        ' Errors are swallowed so a reader or connection that is already closed cannot stop the
        ' cancel.
        Try
            SQLdr.Close()
        Catch ex As Exception

        End Try

        Try
            SQLConn.Close()
        Catch ex As Exception

        End Try

        Annulla = True
        Me.Hide()


    End Sub
End Class
