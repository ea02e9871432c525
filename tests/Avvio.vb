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
