' A small dialog for editing one value, either as text or as a number. The caller sets TipoValore
' to choose the kind of value, and the result comes back through the public fields. Confirming
' checks the input and then hides the form, so the instance and its fields stay readable after it
' closes. Cancelling sets Annulla instead.
Option Explicit On
Imports System.Math
Imports System.Diagnostics.Debug
Imports System.Windows.Forms
Imports System.Drawing.Printing
imports appShared

Public Class frm_modificaValore

    Inherits System.Windows.Forms.Form

    Public Annulla As Boolean
    Public TipoValore As Int16
    Public ValoreNumerico As Double
    Public ValoreStringa As String

#Region "FORM"


    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click

        Annulla = True

        Me.Hide()

    End Sub

    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click

        Dim ValoreFormattato As String
        Dim Errore As Boolean

        ValoreFormattato = TextBoxModifica.Text.Trim
        Errore = False

        ' Blank or whitespace-only input counts as an error for both value types, so an empty
        ' string is never stored.
        If ValoreFormattato = "" Then
            Errore = True
        End If

        ' Any TipoValore other than 0 or 1 stores nothing, yet the form still hides when the text
        ' is non-empty.
        Select Case TipoValore
            Case 0          'Stringa

                'procede al salvataggio

                ValoreStringa = ValoreFormattato


            Case 1          'Numerico

                Dim ex As Exception

                Try
                    'procede al salvataggio
                    Dim Numero As Double
                    ' The comma becomes a dot so both separators parse under the invariant
                    ' culture: "3,5" gives 3.5, while "1.234,5" becomes "1.234.5" and fails.
                    If Double.TryParse(ValoreFormattato.Replace(",", "."), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, Numero) Then
                        ValoreNumerico = Numero
                    Else
                        Errore = True
                    End If


                Catch ex
                    'imposta variabili di uscita
                    Errore = True
                End Try

        End Select


        ' On an error the form stays open and the output fields keep their earlier values.
        If Errore Then
            'Visualizza un messaggio di errore
            MessageBox.Show(MsgLoader.GetMsg(40146), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.Hide()

    End Sub
   
    Private Sub frm_modificaValore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ApplicaMessaggi()

    End Sub

    ''' <summary>
    ''' All captions come from the shared message catalog by id, so the labels follow the loaded
    ''' language.
    ''' </summary>
    Private Sub ApplicaMessaggi()

        LabelModifica.Text = MsgLoader.GetMsg(40144)

        btnAnnulla.Text = MsgLoader.GetMsg(40104)
        btnAvanti.Text = MsgLoader.GetMsg(40105)

        Me.Text = MsgLoader.GetMsg(40145)

    End Sub

#End Region

End Class
