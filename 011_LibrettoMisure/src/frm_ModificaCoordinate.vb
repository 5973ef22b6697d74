' Dialog for editing a point's name and X/Y/Z coordinates. The caller sets Dadove before the form
' loads, and that choice picks the coordinate label texts. Every button hides the form instead of
' closing it, so the caller can still read the text boxes and the Annulla and CancellaPunto flags
' to learn the outcome.
Imports AppShared

Public Class frm_ModificaCoordinate

    ''' <summary>
    ''' Only the cancel button sets this to True; nothing in this class sets it back to False.
    ''' </summary>
    Public Annulla As Boolean
    ''' <summary>
    ''' Read only in Load, so it must be assigned before the form is first shown. "punticomuni"
    ''' selects one label set, and any other value, Nothing included, selects the other.
    ''' </summary>
    Public Dadove As String
    Public CancellaPunto As Boolean

    Private Sub btn_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_annulla.Click
        Annulla = True
        ' Hide keeps the instance alive, so the caller can still read its fields and flags.
        Me.Hide()
    End Sub

    Private Sub frm_ModificaCoordinate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lbl_nome_pto.Text = MsgLoader.GetMsg(10530)
        lbl_info.Text = MsgLoader.GetMsg(1379)
        ToolTip1.SetToolTip(PictureBoxCancellaPunto, MsgLoader.GetMsg(40148))

        Select Case Dadove
            Case "punticomuni"
                lbl_coordx.Text = MsgLoader.GetMsg(1643)
                lbl_coordy.Text = MsgLoader.GetMsg(1644)
                lbl_coordz.Text = MsgLoader.GetMsg(1645)
            Case Else
                lbl_coordx.Text = MsgLoader.GetMsg(10157)
                lbl_coordy.Text = MsgLoader.GetMsg(10158)
                lbl_coordz.Text = MsgLoader.GetMsg(10159)
        End Select
        ' Cleared when the form loads, so only a confirmed delete in this session leaves it True.
        CancellaPunto = False
    End Sub

    Private Sub btn_sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel.Click
        ' Leaves both flags untouched, which marks the edit as accepted.
        Me.Hide()
    End Sub

    Private Sub PictureBoxCancellaPunto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxCancellaPunto.Click
        ' Answering No leaves the form open with no flag changed.
        If MessageBox.Show(MsgLoader.GetMsg(40148) + txt_nome_punto.Text.Trim, MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            CancellaPunto = True
            Me.Hide()
        End If
    End Sub

    Private Sub txt_nome_punto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nome_punto.TextChanged

    End Sub

    Private Sub lbl_coordx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_coordx.Click

    End Sub

    Private Sub lbl_coordy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_coordy.Click

    End Sub

    Private Sub lbl_coordz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_coordz.Click

    End Sub

    Private Sub lbl_nome_pto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_nome_pto.Click

    End Sub

    Private Sub txt_coord_x_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_coord_x.TextChanged

    End Sub

    Private Sub txt_coord_y_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_coord_y.TextChanged

    End Sub

    Private Sub txt_coord_z_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_coord_z.TextChanged

    End Sub
End Class
