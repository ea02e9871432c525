Imports Quasano
Imports Xunit

Public Class Spettri
    Private ReadOnly finestra As Form_base = Avvio.Nuova_finestra()

    ''' <summary>
    ''' Clearing the default instance makes each test start on a new Form_Spettro with no state
    ''' carried over.
    ''' </summary>
    Private Shared Function Nuovo_spettro() As Form_Spettro
        Quasano.My.MyProject.Forms.Form_Spettro = Nothing
        Dim spettro As Form_Spettro = Quasano.My.MyProject.Forms.Form_Spettro
        spettro.Show()
        Return spettro
    End Function

    ''' <summary>
    ''' Fs is set before the signal is generated because Seno reads it. Indices 0 to campioni
    ''' inclusive are filled on axes 0 to 2, and row 3 stays zero.
    ''' </summary>
    Private Shared Sub Registrazione(ByVal campioni As Long, ByVal segnale As Func(Of Integer, Long, Single))
        Fs = 500
        N_samples = campioni
        ReDim Table(3, campioni)
        For asse As Integer = 0 To 2
            For i As Long = 0 To campioni
                Table(asse, i) = segnale(asse, i)
            Next
        Next
    End Sub

    Private Shared Function Seno(ByVal ampiezza As Double, ByVal f As Double, ByVal i As Long) As Single
        Return ampiezza * Math.Sin(2 * Math.PI * f * i / Fs)
    End Function

    ''' <summary>
    ''' RMS over the inclusive range da to a_.
    ''' </summary>
    Private Shared Function Valore_efficace(ByVal a(,) As Single, ByVal asse As Integer, ByVal da As Long, ByVal a_ As Long) As Double
        Dim somma As Double
        For i As Long = da To a_
            somma += a(asse, i) ^ 2
        Next
        Return Math.Sqrt(somma / (a_ - da + 1))
    End Function

    <Fact>
    Public Sub Evaluate_su_una_finestra_appena_aperta_mette_il_picco_alla_frequenza_del_seno()
        Registrazione(4096, Function(asse, i) If(asse = 0, Seno(1000, 12.5, i), 0))
        Dim spettro As Form_Spettro = Nuovo_spettro()

        spettro.Button_evaluate.PerformClick()

        Dim picco = spettro.Chart_centrale.Series(1).Points.OrderByDescending(Function(p) p.YValues(0)).First()
        ' This allows ±1 frequency bin around 12.5 Hz: 500 / 4096 ≈ 0.122 Hz.
        Assert.InRange(picco.XValue, 12.5 - Fs / N_samples, 12.5 + Fs / N_samples)

        ' again after HVSR: the same length, drawn on a clear series 1
        spettro.Button_HVSR.PerformClick()
        spettro.Button_evaluate.PerformClick()

        Assert.Equal(4096, N_samples)
        ' 4096 / 2 - 1 = 2047 points, so the second evaluation replaced series 1 rather than
        ' adding to it.
        Assert.Equal(4096 / 2 - 1, spettro.Chart_centrale.Series(1).Points.Count)
    End Sub

    <Fact>
    Public Sub Lo_smoothing_proporzionale_lascia_i_primi_bin_e_non_legge_oltre_N_samples()
        ' The global setting is shared by every test, so it is restored to True at the end.
        Triang_band_cost = False
        ' the same 100 bins, followed by other data in the caller's array
        Dim spettro(200), con_altro(200) As Single
        ' Both arrays agree on bins 0 to 99 and differ after them, with 0 in one and 1000 in the
        ' other.
        For i As Integer = 0 To 200
            spettro(i) = If(i < 100, 1, 0)
            con_altro(i) = If(i < 100, 1, 1000)
        Next

        Dim liscio() As Single = smoothing(100, spettro)

        Assert.DoesNotContain(liscio, Function(v) Single.IsNaN(v))
        ' Equal results show that smoothing read only the first 100 bins.
        Assert.Equal(liscio, smoothing(100, con_altro))
        Triang_band_cost = True
    End Sub

    <Fact>
    Public Sub Default_mostra_e_usa_la_stessa_banda_e_tiene_lo_smoothing_proporzionale()
        Dim impostazioni As form_HVSR = Quasano.My.MyProject.Forms.form_HVSR
        impostazioni.Show()
        impostazioni.RadioButton_prop.Checked = True

        ' Default is pressed while proportional smoothing is chosen, and it must keep that choice
        ' and adopt the band shown in the box.
        impostazioni.Button_default.PerformClick()

        Assert.Equal(impostazioni.NumericUpDown_banda.Value, smoothing_Triangolo_B)
        Assert.False(Triang_band_cost)
        ' This puts the shared form back to constant smoothing for later tests.
        impostazioni.RadioButton_cost.Checked = True
    End Sub

    <Fact>
    Public Sub I_tasti_Y_e_Z_ridisegnano_la_traccia_con_il_suo_guadagno()
        ' X carries 10 counts and Y and Z carry 5000 counts, all at 3 Hz.
        Registrazione(4000, Function(asse, i) Seno(If(asse = 0, 10, 5000), 3, i))
        Dim spettro As Form_Spettro = Nuovo_spettro()

        For Each tasto In {spettro.RadioButton_y, spettro.RadioButton_z}
            tasto.Checked = True
            ' Only the selected axis's 5000-count trace can peak between 9000 and 10000 on Chart2.
            Assert.InRange(spettro.Chart2.Series(0).Points.Max(Function(p) p.YValues(0)), 9000, 10000)
        Next
    End Sub

    <Fact>
    Public Sub Start_Selection_filtra_passa_basso_10_Hz_e_passa_alto_1_Hz()
        ' X is a 1 Hz sine, Y a 50 Hz sine, and Z a constant 700.
        Registrazione(5000, Function(asse, i) If(asse = 0, Seno(1000, 1, i), If(asse = 1, Seno(1000, 50, i), 700)))
        Dim impostazioni As form_HVSR = Quasano.My.MyProject.Forms.form_HVSR
        impostazioni.Show()
        impostazioni.RadioButton_10.Checked = True
        impostazioni.CheckBox_HP.Checked = False
        impostazioni.Button_start_selection.PerformClick()

        ' A 1000-count sine has an RMS of about 707. The check covers the second half of the
        ' record.
        Assert.InRange(Valore_efficace(Table_f, 0, 2500, 5000), 650, 760)
        Assert.InRange(Valore_efficace(Table_f, 1, 2500, 5000), 0, 50)
        ' The constant Z passes when the high-pass filter is off.
        Assert.Equal(700, Table_f(2, 5000), 0)
        Assert.True(finestra.GroupBox_settori.Visible)

        impostazioni.Show()
        impostazioni.RadioButton_exclude.Checked = True
        impostazioni.CheckBox_HP.Checked = True
        impostazioni.Button_start_selection.PerformClick()

        ' With the exclude option and the high-pass filter on, the constant Z is removed and the
        ' 50 Hz Y passes with an RMS of about 707.
        Assert.InRange(Valore_efficace(Table_f, 2, 2500, 5000), 0, 5)
        Assert.InRange(Valore_efficace(Table_f, 1, 2500, 5000), 650, 760)
    End Sub

    <Fact>
    Public Sub Un_settore_segnato_lascia_fuori_le_finestre_che_tocca()
        Dim larghezza As Long = larghezza_settori_spettro
        ' Four whole windows plus 100 samples left over.
        N_samples = 4 * larghezza + 100
        ReDim Table_f(3, N_samples)
        For i As Long = 0 To N_samples
            ' Each X value equals its sample index, so a window's values show where it was taken
            ' from.
            Table_f(0, i) = i
        Next
        N_settore = 0

        ' from inside window 1 to inside window 2 (windows start at sample 1)
        segna_settore(larghezza + 60000)
        segna_settore(2 * larghezza + 10)

        ' Windows 1 and 2 are touched by the sector, so only windows 0 and 3 remain.
        Assert.Equal(2, dividi_in_finestre())
        Assert.Equal(1, settori_per_spettro_x(0, 0))
        ' Window 3 starts at 1 + 3 * larghezza and ends at 4 * larghezza.
        Assert.Equal(1 + 3 * larghezza, settori_per_spettro_x(1, 0))
        Assert.Equal(larghezza + 3 * larghezza, settori_per_spettro_x(1, larghezza - 1))
        For Each grafico In {finestra.Chart_time_x, finestra.Chart_time_y, finestra.Chart_time_z}
            ' The marked sector appears on series 1 of every trace as 4 points.
            Assert.Equal(4, grafico.Series(1).Points.Count)
        Next

        ' Marking 2 * max_N_settori more positions must stop counting at max_N_settori.
        For i As Integer = 1 To 2 * max_N_settori
            segna_settore(i)
        Next
        Assert.Equal(max_N_settori, N_settore)
    End Sub

    <Fact>
    Public Sub HVSR_ha_il_picco_dove_risuonano_gli_assi_orizzontali()
        Dim caso As New Random(7)
        ' Two windows plus 10 samples. X and Y carry a 3 Hz sine of 2000 counts and Z carries only
        ' the ±200 noise. Seed 7 makes every run draw the same noise.
        Registrazione(2 * larghezza_settori_spettro + 10, Function(asse, i) (caso.NextDouble() - 0.5) * 400 + If(asse < 2, Seno(2000, 3, i), 0))
        Dim impostazioni As form_HVSR = Quasano.My.MyProject.Forms.form_HVSR
        impostazioni.Show()
        impostazioni.Button_start_selection.PerformClick()

        finestra.Button_calcola.PerformClick()

        Assert.Equal(2, N_sub_pezzi)
        ' Only points above 0.1 Hz are searched for the peak.
        Dim curva = Quasano.My.MyProject.Forms.Form_Spettro.Chart_HVSR.Series(0).Points.Where(Function(p) p.XValue > 0.1)
        Dim picco = curva.OrderByDescending(Function(p) p.YValues(0)).First()
        ' The H/V ratio must peak at the 3 Hz of the horizontal axes.
        Assert.InRange(picco.XValue, 2.9, 3.1)
    End Sub
End Class
