Imports System.IO
Imports Quasano
Imports Xunit

''' <summary>A pseudo-terminal pair (socat) with the instrument stand-in on one end; the program opens Porta.</summary>
Public Class Strumento_simulato
    Implements IDisposable
    ''' <summary>
    ''' Path of the program's end of the pseudo-terminal pair, a link that socat creates to a pty
    ''' and that the window's port box is set to.
    ''' </summary>
    Public ReadOnly Porta As String
    ''' <summary>
    ''' Both processes stay running for the life of the fixture and are killed in Dispose.
    ''' </summary>
    Private ReadOnly socat, strumento As Process

    Public Sub New()
        ' A fresh random folder per fixture keeps the link names from clashing with links left by
        ' earlier runs.
        Dim cartella As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(cartella)
        Porta = Path.Combine(cartella, "programma")
        Dim lato As String = Path.Combine(cartella, "strumento")
        ' The raw,echo=0 options pass the 32-byte frames and binary sample blocks through
        ' unaltered, with nothing echoed back to the sender.
        socat = Process.Start("socat", "pty,raw,echo=0,link=" & Porta & " pty,raw,echo=0,link=" & lato)
        Do Until File.Exists(Porta) AndAlso File.Exists(lato)
            Threading.Thread.Sleep(20)
        Loop
        strumento = Process.Start(New ProcessStartInfo("mono", "Strumento.exe " & lato) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        strumento.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        strumento.Kill()
        socat.Kill()
    End Sub
End Class

''' <summary>
''' xUnit builds one Strumento_simulato for the whole class but a new Acquisizione per test, so
''' every test gets a fresh window on the same instrument.
''' </summary>
Public Class Acquisizione
    Implements IClassFixture(Of Strumento_simulato)
    Private ReadOnly finestra As Form_base

    Public Sub New(ByVal strumento As Strumento_simulato)
        finestra = Avvio.Nuova_finestra()
        finestra.ComboBox_porta.Text = strumento.Porta
        finestra.Button_apri_porta.PerformClick()
    End Sub

    <Fact>
    Public Sub START_registra_la_durata_scelta_e_toglie_la_media()
        Assert.StartsWith("Battery: 757", finestra.Label_strumento.Text)
        finestra.NumericUpDown_ore.Value = 0
        finestra.NumericUpDown_minuti.Value = 0
        ' 3 s at 500 Hz must give 3 * 500 = 1500 samples.
        finestra.NumericUpDown_secondi.Value = 3
        finestra.ComboBox_Fs.SelectedItem = "500"

        ' The click returns only when the recording is over, so the results can be checked
        ' straight after it.
        finestra.Button_start.PerformClick()

        Assert.Equal(1500, N_samples)
        Assert.Equal(N_samples, N_camp)
        For asse As Integer = 0 To 2
            Dim somma, quadrati As Double
            For i As Integer = 0 To N_samples - 1
                somma += Table(asse, i)
                quadrati += Table(asse, i) ^ 2
            Next
            Assert.InRange(somma / N_samples, -5, 5)
            Assert.InRange(Math.Sqrt(quadrati / N_samples), 200, 10000)
        Next
        Assert.Equal(1500, finestra.Chart_time_z.Series(0).Points.Count)
    End Sub

    <Fact>
    Public Sub START_usa_la_durata_e_la_Fs_che_il_gruppo_mostra()
        Dim a_500_Hz As String = Path.GetTempFileName()
        ' A copy of the example file whose frequency reads 500, unlike the 250 chosen in the combo
        ' box.
        File.WriteAllText(a_500_Hz, File.ReadAllText("esempio.saf").Replace("SAMP_FREQ =              250", "SAMP_FREQ =              500"))
        finestra.NumericUpDown_ore.Value = 0
        finestra.NumericUpDown_minuti.Value = 0
        finestra.NumericUpDown_secondi.Value = 3
        finestra.ComboBox_Fs.SelectedItem = "250"
        Avvio.Rispondi(a_500_Hz)
        finestra.ApriToolStripButton.PerformClick()
        ' typed into the box, not yet committed to Value
        finestra.NumericUpDown_secondi.Controls.OfType(Of TextBox)().Single().Text = "2"

        finestra.Button_start.PerformClick()

        ' The recording must use the 250 Hz shown and the 2 s typed: 2 * 250 = 500 samples, not 3
        ' s or the file's 500 Hz.
        Assert.Equal({250, 500}, {Fs, N_samples})
    End Sub

    <Fact>
    Public Sub STOP_ferma_la_registrazione_senza_disegnarla()
        finestra.NumericUpDown_secondi.Value = 30
        ' A sentinel: stopping must leave N_samples as it was.
        N_samples = 123
        ' A Forms Timer ticks on the UI thread, so Stop is clicked only if Start keeps pumping
        ' messages while it records.
        Dim orologio As New Timer With {.Interval = 1500}
        AddHandler orologio.Tick, Sub()
                                      orologio.Stop()
                                      finestra.Button_stop.PerformClick()
                                  End Sub
        orologio.Start()
        Dim durata As Stopwatch = Stopwatch.StartNew()

        finestra.Button_start.PerformClick()

        ' A 30 s recording stopped after 1.5 s must return within this range.
        Assert.InRange(durata.ElapsedMilliseconds, 1000, 5000)
        Assert.Equal(123, N_samples)
        Assert.Equal(0, finestra.Chart_time_x.Series(0).Points.Count)
    End Sub

    <Fact>
    Public Sub Senza_risposta_entro_Timeout_ricN_da_0_e_Read_Nbytes_meno_1()
        ' The instrument is idle and sends nothing, so each read below can only time out.
        buffer_ricezione_continua = 6 * 500
        ReDim dati_x(500), dati_y(500), dati_z(500)

        ' ricN gives 0 samples and Read_Nbytes gives -1 when the awaited bytes never arrive.
        Assert.Equal(0, ricN(False, 300))
        Assert.Equal(-1, Read_Nbytes(300, 2))
    End Sub
End Class
