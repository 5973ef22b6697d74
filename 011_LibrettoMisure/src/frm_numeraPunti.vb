' A dialog that asks for a new name and an increment used to renumber points. Confirming hides the
' form only when both inputs pass validation, so the entered values stay in its text boxes
' afterwards. Cancelling sets Annulla and hides the form.
Option Explicit On

Imports System.Math
Imports System.Diagnostics.Debug
Imports System.Drawing.Printing
imports appShared

Public Class frm_numeraPunti
    Inherits System.Windows.Forms.Form


    Public Annulla As Boolean

#Region "FORM"

    Private Sub frm_numeraPunti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ApplicaMessaggi()

    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click

        Annulla = True

        Me.Hide()

    End Sub

    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click

        'verifica congruenza dati
        If txt_nomenuovo.Text.Trim = "" Then
            ' A blank or whitespace-only name stops here, before the increment is checked.
            MessageBox.Show(MsgLoader.GetMsg(40298), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim ex As Exception
        Dim Problema As Boolean

        Problema = False
        Try
            Dim a As Integer
            ' Val reads the leading numeric part with a dot as the decimal separator: "5abc" gives
            ' 5, and "abc" gives 0, which is rejected. Assigning the result to an Integer rounds
            ' it, so "2.7" becomes 3 and "0.4" becomes 0, which is also rejected. Negative values
            ' pass.
            a = Val(txt_incremento.Text.Trim)
            If a = 0 Then Problema = True
        Catch ex
            problema = True
        End Try

        ' After a rejection the form stays open so the user can correct the increment.
        If Problema Then
            MessageBox.Show(MsgLoader.GetMsg(40299), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Labels, buttons and the title come from the message catalog by id.
    ''' </summary>
    Private Sub ApplicaMessaggi()

        lbl_incremento.Text = MsgLoader.GetMsg(40290)
        lbl_nomenuovo.Text = MsgLoader.GetMsg(40285)

        btnAnnulla.Text = MsgLoader.GetMsg(40104)
        btnAvanti.Text = MsgLoader.GetMsg(40105)

        lbl_avviso.Text = MsgLoader.GetMsg(40291)

        Me.Text = MsgLoader.GetMsg(40292)

    End Sub

#End Region

End Class
