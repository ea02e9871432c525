Imports Quasano
Imports Xunit

' The forms and the modules share state: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Avvio
    ''' <summary>The main window as My.Application creates it, from a fresh default instance.</summary>
    Friend Shared Function Nuova_finestra() As Form_base
        Quasano.My.MyProject.Forms.Form_base = Nothing
        Dim finestra As Form_base = Quasano.My.MyProject.Forms.Form_base
        finestra.Show()
        Application.DoEvents()
        Return finestra
    End Function

    Friend Shared Risposto As Boolean

    ''' <summary>Answers the next modal dialog the program opens (file dialog or message box) as a user
    ''' would: types nome_file, if given, into its file-name box and presses its accept button, or its
    ''' cancel button if annulla.</summary>
    Friend Shared Sub Rispondi(Optional ByVal nome_file As String = Nothing, Optional ByVal annulla As Boolean = False)
        Dim orologio As New Timer With {.Interval = 200}
        Risposto = False
        AddHandler orologio.Tick,
            Sub()
                For Each dialogo As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not dialogo.Modal OrElse Not dialogo.Visible Then Continue For
                    orologio.Stop()
                    Risposto = True
                    If nome_file IsNot Nothing Then
                        Cerca(Of ComboBox)(dialogo, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = nome_file
                    End If
                    If annulla Then
                        dialogo.CancelButton.PerformClick()
                    ElseIf dialogo.AcceptButton IsNot Nothing Then
                        dialogo.AcceptButton.PerformClick()
                    Else
                        Cerca(Of Button)(dialogo, Function(b) True).PerformClick()
                    End If
                Next
            End Sub
        orologio.Start()
    End Sub

    Private Shared Function Cerca(Of T As Control)(ByVal contenitore As Control, ByVal adatto As Func(Of T, Boolean)) As T
        For Each c As Control In contenitore.Controls
            If TypeOf c Is T AndAlso adatto(c) Then Return c
            Dim trovato As T = Cerca(c, adatto)
            If trovato IsNot Nothing Then Return trovato
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub La_finestra_principale_legge_init_e_prepara_i_grafici()
        ore = 0 : minuti = 1 : secondi = 30 : Fs = 250
        save_init()
        Fs = 500

        Dim finestra As Form_base = Nuova_finestra()

        Assert.Equal(250, Fs)
        Assert.Same(finestra, Quasano.My.MyProject.Forms.Form_base)
        For Each grafico In {finestra.Chart_time_x, finestra.Chart_time_y, finestra.Chart_time_z}
            Assert.Equal(max_N_settori + 1, grafico.Series.Count)
            Assert.Equal(10000, grafico.ChartAreas(0).AxisY.Maximum)
        Next
    End Sub
End Class
