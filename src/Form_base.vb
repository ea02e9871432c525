Public Class Form_base

    Private Sub Form_base_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        leggi_init()
        setta_grafico_tempo()
    End Sub
End Class
