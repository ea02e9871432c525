Imports System.Globalization
Imports System.IO
Imports Quasano
Imports Xunit

Public Class BarraStrumenti
    ''' <summary>
    ''' xUnit constructs the class per test, so each test opens a new main window.
    ''' </summary>
    Private ReadOnly finestra As Form_base = Avvio.Nuova_finestra()
    ''' <summary>
    ''' An absolute path, as it is typed into the file dialog's name box.
    ''' </summary>
    Private ReadOnly esempio As String = Path.GetFullPath("esempio.saf")

    Public Sub New()
        ' esempio.saf was written by salva_file in this culture
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
    End Sub

    <Fact>
    Public Sub Apri_legge_il_file_in_Table_e_lo_disegna()
        ' Rispondi must be armed before the click, because the click blocks on the modal file
        ' dialog.
        Avvio.Rispondi(esempio)
        finestra.ApriToolStripButton.PerformClick()

        Assert.Equal(250, Fs)
        Assert.Equal(5, N_samples)
        Assert.Equal(5, N_camp)
        ' columns V, N, E are Table rows 2, 1, 0
        Assert.Equal({1024.0F, -310.5F, 12.5F}, {Table(2, 0), Table(1, 0), Table(0, 0)})
        ' Index 5 is read back with N_samples 5, so the rows filled run from 0 to N_samples
        ' inclusive.
        Assert.Equal({4.0F, -0.5F, 20.75F}, {Table(2, 5), Table(1, 5), Table(0, 5)})
        Assert.Equal(5, finestra.Chart_time_x.Series(0).Points.Count)
        Assert.True(finestra.SalvaToolStripButton.Enabled)
    End Sub

    <Fact>
    Public Sub Salva_dopo_apri_riscrive_le_stesse_righe()
        Dim copia As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".saf")
        apri_file(esempio)
        ' A fixed date, so the saved header can match the example line for line.
        finestra.DateTimePicker1.Value = New Date(2026, 3, 14, 9, 30, 0)

        Avvio.Rispondi(copia)
        finestra.SalvaToolStripButton.PerformClick()

        Assert.Equal(File.ReadAllLines(esempio), File.ReadAllLines(copia))
    End Sub

    <Fact>
    Public Sub Annulla_il_salvataggio_lascia_il_file_salvato_prima()
        Dim copia As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".saf")
        apri_file(esempio)
        Avvio.Rispondi(copia)
        finestra.SalvaToolStripButton.PerformClick()
        ' A marker that must survive the cancelled save.
        File.WriteAllText(copia, "kept")

        Avvio.Rispondi(annulla:=True)
        finestra.SalvaToolStripButton.PerformClick()

        ' This shows the save dialog did open and was cancelled, rather than never appearing.
        Assert.True(Avvio.Risposto)
        Assert.Equal("kept", File.ReadAllText(copia))
    End Sub

    <Fact>
    Public Sub Un_file_che_non_e_saf_lascia_la_registrazione_e_lo_dice()
        apri_file(esempio)
        Dim altro As String = Path.GetTempFileName()
        ' Semicolon-separated text, not SAF, so opening it must fail.
        File.WriteAllText(altro, "time;x;y;z" & vbLf & "0;1;2;3")

        ' Each failed open shows a message box, which Rispondi dismisses.
        Avvio.Rispondi()
        Assert.False(apri_file(altro))
        Avvio.Rispondi()
        Assert.False(apri_file(""))

        ' The recording opened first is untouched by both failures.
        Assert.Equal(250, Fs)
        Assert.Equal(5, N_samples)
        Assert.Equal(1024.0F, Table(2, 0))
    End Sub

    <Fact>
    Public Sub Stampa_senza_stampante_lo_dice_e_il_programma_prosegue()
        apri_file(esempio)

        ' Without a printer, the program reports the failure in a message box that Rispondi
        ' answers.
        Avvio.Rispondi()
        finestra.StampaToolStripButton.PerformClick()

        Assert.True(Avvio.Risposto)
        Assert.True(finestra.Visible)
    End Sub
End Class
