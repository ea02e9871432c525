''' <summary>
''' Runs the main window: at load it fills the acquisition controls from the shared globals, then
''' opens the serial port the user picks and acquires, saves, opens and prints recordings. Both
''' saving defaults and starting an acquisition first copy what the acquisition boxes show into the
''' globals through leggi_gruppo_ACQ. Start needs an open port, sends "A" with Fs, leaves the block
''' collection to mostra_cond, then sends "S" and sizes the time charts to the samples received;
''' Stop only raises ALT. For HVSR, clicks on the time charts mark sectors, and Calcola splits
''' Table_f into windows that avoid those sectors before evaluate_HVSR.
''' </summary>
Public Class Form_base

    Private Sub Form_base_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        leggi_init()
        setta_grafico_tempo()
        ' nothing opens a port that the user did not choose
        ComboBox_porta.Items.AddRange(IO.Ports.SerialPort.GetPortNames())
        ' Setting Value outside the box's Minimum..Maximum throws, so the values read at load must
        ' lie in the designer's ranges.
        NumericUpDown_ore.Value = ore
        NumericUpDown_minuti.Value = minuti
        NumericUpDown_secondi.Value = secondi
        ComboBox_Fs.SelectedItem = CStr(Fs)
    End Sub
    '*****************************************************
    ' acquisizione
    '*****************************************************
    Private Sub Button_apri_porta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_apri_porta.Click
        Try
            ' SerialPort refuses a new PortName while it is open, so a port that is already open
            ' is closed before the name changes.
            If SerialPort1.IsOpen Then SerialPort1.Close()
            SerialPort1.PortName = ComboBox_porta.Text
            SerialPort1.Open()
            ' -1: the instrument did not answer
            Label_strumento.Text = "Battery: " & Leggi_Vbatt(0) & "   Detector: " & power_detect(0)
        Catch ex As Exception
            ' Any failure (an empty or unknown name, a port already in use) shows its message in
            ' the label instead of the instrument reading.
            Label_strumento.Text = ex.Message
        End Try
    End Sub

    Private Sub ComboBox_Fs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Fs.SelectedIndexChanged
        ' Fs is an Integer, so the text is converted implicitly: "500" gives 500, and text that is
        ' not a number throws.
        Fs = ComboBox_Fs.Text
        Label_Ts.Text = Ts_display()
    End Sub

    ' the duration and Fs that the group shows: under Mono a typed number may not have reached Value yet
    Private Sub leggi_gruppo_ACQ()
        ore = valore_mostrato(NumericUpDown_ore)
        minuti = valore_mostrato(NumericUpDown_minuti)
        secondi = valore_mostrato(NumericUpDown_secondi)
        Fs = ComboBox_Fs.Text
    End Sub

    Private Function valore_mostrato(ByVal casella As NumericUpDown) As Decimal
        ' Val reads only the leading number and gives 0 for text that is not a number, then the
        ' value is clamped to the box limits: "75" in a box with Maximum 59 gives 59, and "1,5"
        ' gives 1.
        Return Math.Min(Math.Max(CDec(Val(casella.Text)), casella.Minimum), casella.Maximum)
    End Function

    Private Sub Button_salva_default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_salva_default.Click
        leggi_gruppo_ACQ()
        save_init()
    End Sub

    Private Sub Button_start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_start.Click
        If Not SerialPort1.IsOpen Then
            MsgBox("Open the instrument's port first")
            Exit Sub
        End If
        leggi_gruppo_ACQ()
        dis_menu()
        ALT = False
        ' The length in seconds, which is also the number of one-second blocks: 1 h 2 min 3 s
        ' gives 3723.
        durata_running = ore * 3600 + minuti * 60 + secondi
        ' Six bytes per sample (X, Y, Z at 16 bits each) for one second: Fs = 500 gives 3000
        ' bytes.
        buffer_ricezione_continua = 6 * Fs
        ' mostra_cond reads one sample more than a block holds
        ReDim dati_x(Fs), dati_y(Fs), dati_z(Fs)
        ' ricN groups the bytes from the start of each block in sixes, so leftover bytes from
        ' before the command would shift every sample.
        SerialPort1.DiscardInBuffer()
        ' The parameter travels in bytes 0 and 1 of the frame: Fs = 500 goes out as 1 and 244.
        invia_comando("A"c, Fs)
        mostra_cond()
        ' "S" is sent again here, however mostra_cond ended (full length, timeout or ALT, where
        ' ricN has already sent it).
        invia_comando("S"c, 0)
        N_camp = N_samples
        ' The X axis of each time chart spans exactly the samples received.
        Chart_time_x.ChartAreas(0).AxisX.Maximum = N_samples
        Chart_time_y.ChartAreas(0).AxisX.Maximum = N_samples
        Chart_time_z.ChartAreas(0).AxisX.Maximum = N_samples
        abil_menu()
    End Sub

    Private Sub Button_stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_stop.Click
        ' ricN sees it while it waits for a block
        ALT = True
    End Sub
    '*****************************************************
    ' file saf e stampa
    '*****************************************************
    Private Sub ApriToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApriToolStripButton.Click
        OpenFileDialog.Filter = "saf file|*.saf"
        OpenFileDialog.Title = "Open a saf File"
        ' ShowDialog's result is ignored: on Cancel the name stays empty, and apri_file then
        ' reports that nothing was chosen and keeps the recording.
        OpenFileDialog.FileName = ""
        OpenFileDialog.ShowDialog()
        apri_file(OpenFileDialog.FileName)
    End Sub

    Private Sub SalvaToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaToolStripButton.Click
        salva_file()
    End Sub

    Private Sub StampaToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StampaToolStripButton.Click
        Try
            PrintDocument1.Print()
        Catch ex As Drawing.Printing.InvalidPrinterException
            MsgBox("No printer is installed: nothing was printed")
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' the three time charts, one under the other
        Dim altezza As Integer = e.MarginBounds.Height \ 3
        Dim i As Integer = 0
        For Each grafico In {Chart_time_x, Chart_time_y, Chart_time_z}
            Using immagine As New Bitmap(grafico.Width, grafico.Height)
                grafico.DrawToBitmap(immagine, New Rectangle(0, 0, grafico.Width, grafico.Height))
                e.Graphics.DrawImage(immagine, e.MarginBounds.Left, e.MarginBounds.Top + i * altezza, e.MarginBounds.Width, altezza - 10)
            End Using
            i += 1
        Next
    End Sub
    '*****************************************************
    ' spettri e HVSR
    '*****************************************************
    Private Sub Button_spettro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_spettro.Click
        Form_Spettro.Show()
        ' GroupBox_ACQ stays disabled while spectra are used; Button_calcola enables it again when
        ' no window is free.
        GroupBox_ACQ.Enabled = False
    End Sub

    ' mentre abil_sel_settori, un clic su un grafico nel tempo segna l'inizio o la fine di un settore
    Private Sub Chart_time_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart_time_x.MouseDown, Chart_time_y.MouseDown, Chart_time_z.MouseDown
        ' The call on sender is late-bound and works because all three handled controls are
        ' charts; segna_settore takes the first click as a start and the next one as an end.
        If abil_sel_settori Then segna_settore(sender.ChartAreas(0).CursorX.Position)
    End Sub

    Private Sub Timer_blink_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_blink.Tick
        Label_x_processed.Visible = Not Label_x_processed.Visible
        ' Y and Z copy X's new state, so the three labels blink together.
        Label_y_processed.Visible = Label_x_processed.Visible
        Label_z_processed.Visible = Label_x_processed.Visible
    End Sub

    Private Sub Button_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_calcola.Click
        Timer_blink.Enabled = False
        abil_sel_settori = False
        Label_x_processed.Visible = True
        Label_y_processed.Visible = True
        Label_z_processed.Visible = True
        ' The result is 0 when N_samples is below one window or every window touches a sector:
        ' 200000 samples give 3 windows of 65536, and a sector at 70000 to 71000 removes the
        ' second one, leaving 2.
        If dividi_in_finestre() = 0 Then
            MsgBox("No window of " & larghezza_settori_spettro & " samples is free of marked sectors: HVSR not computed")
            GroupBox_ACQ.Enabled = True
            Exit Sub
        End If
        evaluate_HVSR()
    End Sub
End Class
