''' <summary>
''' Dialog that returns a choice through Annulla: the confirm button sets it False, the close button
''' sets it True, and both only hide the form; on load the window is resized to end just past the
''' confirm button.
''' </summary>
Public Class FormBloccoRel
    Private _Annulla As Boolean
    '****************************************************
    Public Property Annulla() As Boolean
        Get
            Return (_Annulla)
        End Get
        Set(ByVal Value As Boolean)
            _Annulla = Value
        End Set
    End Property
    '****************************************************
    Private Sub BtnConf_Click(sender As Object, e As EventArgs) Handles BtnConf.Click
        Annulla = False
        Me.Hide()
    End Sub
    '****************************************************
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Annulla = True
        Me.Hide()
    End Sub
    '****************************************************
    Private Sub FormBloccoRel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim DifW, DifH As Int16
        ' adatta le dimensioni del Form alla sua parte client di propria ==============================
        DifW = Me.Width - Me.ClientRectangle.Width
        DifH = Me.Height - Me.ClientRectangle.Height
        ' The client area ends 12 pixels right of the confirm button, and adding DifW turns that
        ' into the outer width.
        Me.Width = BtnConf.Left + BtnConf.Width + DifW + 12
        Me.Height = BtnConf.Top + BtnConf.Height + DifH + 9
    End Sub
    '****************************************************
End Class
