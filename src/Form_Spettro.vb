''' <summary>
''' Shows the amplitude spectrum of one of three channels held in the shared Table array, and draws
''' the time trace of the selected channel in Chart2. CLEAN rebuilds 33 series in Chart_centrale and
''' resets the counter N_spettro. Each Evaluate or OLD click then takes the next series, 1 to 32. It
''' computes a spectrum from the first N_samples samples of the chosen channel, scales it so its
''' peak reaches the Y maximum of 100, and plots bin i at frequency i * Fs / N_samples. Evaluate and
''' OLD both shorten the shared N_samples, so later spectra and traces use the shorter length. The
''' 3D button instead draws 17 consecutive segments in series 0 to 16, while the radio buttons
''' switch the trace channel and the linear or logarithmic X axis, and mouse clicks on the charts
''' read the cursor back as a frequency.
''' </summary>
Public Class Form_Spettro


    ''' <summary>
    ''' The axis setup below runs after CLEAN and overrides its values where they differ. For
    ''' example, a logarithmic X axis here starts at 0.01 instead of CLEAN's 0.1.
    ''' </summary>
    Private Sub Form_Spettro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CLEAN builds the series 1 to 32 that the Evaluate, OLD and 3D handlers index.
        Call Button_clean_Click(sender, e)

        '-------------------------------------------------------------------------
        Chart_centrale.ChartAreas(0).Area3DStyle.Enable3D = False

        Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Interval = -1
        Chart_centrale.ChartAreas(0).AxisX.Title = "Hz"
        Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2
        Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Format = "#.#"
        Chart_centrale.ChartAreas(0).AxisY.Maximum = 100
        Chart_centrale.ChartAreas(0).AxisY.Minimum = 0

        If (RadioButton_lin.Checked = True) Then '-- lineare per asse X
            ' Gives ten label steps from 0 to Fs / 2. With Fs = 200 the interval is 10 Hz, up to
            ' 100 Hz.
            Chart_centrale.ChartAreas(0).AxisX.Interval = Fs / 20
            Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Enabled = True
            Chart_centrale.ChartAreas(0).AxisX.MinorTickMark.Enabled = False
            Chart_centrale.ChartAreas(0).AxisX.MinorGrid.Enabled = False
            Chart_centrale.ChartAreas(0).AxisX.Minimum = 0
            Chart_centrale.ChartAreas(0).AxisX.IsLogarithmic = False
        Else
            Chart_centrale.ChartAreas(0).AxisX.Interval = AutoSize
            Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Enabled = True
            Chart_centrale.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
            Chart_centrale.ChartAreas(0).AxisX.MinorGrid.Enabled = True
            ' A logarithmic axis cannot start at 0, so the minimum is a small positive frequency.
            Chart_centrale.ChartAreas(0).AxisX.Minimum = 0.01
            Chart_centrale.ChartAreas(0).AxisX.IsLogarithmic = True
            Chart_centrale.ChartAreas(0).AxisX.LogarithmBase = 10 ' scala logaritmica
        End If

        Chart_centrale.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
        Chart_centrale.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
        Chart_centrale.ChartAreas(0).AxisX.MinorGrid.LineColor = Color.LightGray
        Chart_centrale.ChartAreas(0).AxisY.MinorGrid.LineColor = Color.LightGray
        ' Series 0 is drawn in white with a single point at (1, 1). Evaluate and OLD plot only
        ' into series 1 to 32 and leave it alone.
        Chart_centrale.Series(0).Color = Color.White
        Chart_centrale.Series(0).Points.AddXY(1, 1)
        '-------------------------------------------------------------------------
        Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Interval = -1
        Chart_centrale.ChartAreas(0).AxisX.Title = "Hz"
        Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2
        Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Format = "#.#"
        Chart_centrale.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Line
        Chart_centrale.ChartAreas(0).AxisY.Maximum = 100
        Chart_centrale.ChartAreas(0).AxisY.Minimum = 0
        '--------------------------------------------------------------------------------------
        Chart2.ChartAreas(0).AxisX.Maximum = N_samples
        Chart2.ChartAreas(0).AxisX.Minimum = 0
        Chart2.ChartAreas(0).AxisY.Maximum = 10000
        Chart2.ChartAreas(0).AxisY.Minimum = -10000
        Chart2.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine
        Chart2.Series(0).Color = Color.Black
        '----------------------------------
        If (N_samples = 0) Then Exit Sub
        gain = 0
        Call auto_gain_x(gain, N_samples, Table)
        ' Draws every incr_graph_temp-th sample, so fewer than 2000 points. For 5000 samples the
        ' step is Int(2.5) + 1 = 3, which gives 1667 points; below 2000 samples every sample is
        ' drawn. The radio button handlers reuse this step.
        incr_graph_temp = Int(N_samples / 2000) + 1

        For n = 0 To N_samples - 1 Step incr_graph_temp
            ' Each sample is multiplied by graph_ampl as it stands after auto_gain_x returns.
            Chart2.Series(0).Points.AddXY(n, Table(0, n) * graph_ampl)
        Next
        Call setta_grafici_HVSR()
    End Sub
    Private Sub Button_evaluate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_evaluate.Click
        '---------------------------------
        Dim i As Long
        Dim X_s_max, X_s_min As Single

        Me.Cursor = Cursors.Hand


        ' Each spectrum click shows only the central chart, hiding the three side charts and the
        ' HVSR chart.
        Chart_centrale.Visible = True
        Chart_x.Visible = False
        Chart_y.Visible = False
        Chart_z.Visible = False
        Chart_HVSR.Visible = False

        ' With no samples the handler stops after switching charts, before the counter moves.
        If (N_samples = 0) Then Exit Sub
        ' The counter is raised before the check, so it names the series to fill, 1 to 32. Past 32
        ' every click shows the message and raises it again; either answer changes nothing, and
        ' only CLEAN or HVSR set it back to 0.
        N_spettro = N_spettro + 1
        If (N_spettro > 32) Then
            MsgBox("Clear Chart to Proceed", MsgBoxStyle.YesNo)
        Else

            Label_msg.Visible = True
            Label_msg.Text = "WAIT..."

            '---- tracciamento spettro

            If RadioButton_x.Checked = True Then
                traccia_spettro = 0
                Chart_centrale.Series(N_spettro).Color = Color.Red
            ElseIf RadioButton_y.Checked = True Then
                traccia_spettro = 1
                Chart_centrale.Series(N_spettro).Color = Color.Blue
            ElseIf RadioButton_z.Checked = True Then
                traccia_spettro = 2
                Chart_centrale.Series(N_spettro).Color = Color.Green
            End If

            '----- controllo per spettro rapido
            For i = 0 To 20
                ' Finds the smallest power of two above the length, then keeps the one below
                ' it. For example, 3000 samples gives i = 12 (4096), so N_samples becomes 2048.
                ' N_samples is shared, so the trace and later spectra also use the shortened
                ' length.
                If (2 ^ i > N_samples) Then
                    N_samples = 2 ^ (i - 1)
                    Exit For
                End If
            Next i
            ' Lengths of 2^20 and above leave the loop without a change. This cap brings them to
            ' 524288, which is 2^19, so the length stays a power of two.
            If (N_samples > 524288) Then
                N_samples = 524288
                MsgBox("Signal too long, SDpectrum reduced to first 524288 samples", MsgBoxStyle.OkOnly)
            End If

            Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2

            ' ReDim takes an upper bound, so each array has N_samples + 1 elements. The FFT reads
            ' elements 1 to N_samples, so sample i goes to element i + 1.
            ReDim Re(N_samples)
            ReDim Im(N_samples)
            ReDim X_s(N_samples)

            '-----------------------------------------------


            For i = 0 To N_samples - 1
                Re(i + 1) = Table(traccia_spettro, i)
                Im(i + 1) = 0
            Next
            ' The loops below read the result from Re and Im, the same arrays passed in here.
            Call calcola_spettro(inverse_FFT, Re, Im, N_samples)  '--- flag per distinguere spettro da Inversa

            ' Moves elements 1 to N_samples / 2 down by one. The first half of the output then
            ' starts at index 0, the index the plot below turns into frequency i * Fs / N_samples.
            For i = 0 To (N_samples / 2) - 1
                Re(i) = Re(i + 1) '--- fare uno shift
                Im(i) = Im(i + 1)

            Next i

            For i = 0 To (N_samples / 2 - 1)
                ' Magnitude of each bin; for Re = 3 and Im = 4 it is 5.
                X_s(i) = Math.Sqrt((Re(i) ^ 2) + (Im(i) ^ 2))
            Next

            X_s_max = 0
            X_s_min = 0


            ' Magnitudes are never negative and X_s_min starts at 0, so X_s_min stays 0. The scale
            ' is then AxisY.Maximum / X_s_max. For example, a peak of 250 gives graph_ampl = 0.4,
            ' which plots the peak at 100.
            For i = 1 To ((N_samples / 2) - 1)

                If (X_s(i) > X_s_max) Then
                    X_s_max = X_s(i)
                End If

                If (X_s(i) < X_s_min) Then
                    X_s_min = X_s(i)
                End If
            Next

            ' An all-zero spectrum leaves max and min both at 0. The scale then falls back to 1
            ' instead of dividing by zero.
            If (X_s_max = X_s_min) Then
                graph_ampl = 1

            Else
                graph_ampl = Chart_centrale.ChartAreas(0).AxisY.Maximum / (X_s_max - X_s_min)
            End If

            ' Index 0 is skipped, and the last point is bin N_samples / 2 - 1. With Fs = 100 and
            ' N_samples = 2048, points run from 0.049 Hz to 49.95 Hz, just below the axis maximum
            ' Fs / 2.
            For i = 1 To (N_samples / 2 - 1)
                Chart_centrale.Series(N_spettro).Points.AddXY(i * Fs / N_samples, graph_ampl * (X_s(i)))
            Next

            Label_msg.Visible = False
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        ' Hides rather than closes the form, so the charts and counter are still there when it is
        ' shown again. It also re-enables the HVSR button and GroupBox_ACQ on Form_base.
        Button_HVSR.Enabled = True
        Form_base.GroupBox_ACQ.Enabled = True
        Me.Hide()
    End Sub
    Private Sub Button_clean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_clean.Click
        '---------------------------------------------------------------------------------
        Dim i As Integer
        '---------------------------------------
        ' 
        Chart_centrale.Series.Clear()
        Chart_x.Series.Clear()
        Chart_y.Series.Clear()
        Chart_z.Series.Clear()
        Chart_HVSR.Series.Clear()

        ' Set back to 0 so the next Evaluate or OLD click fills series 1.
        N_spettro = 0
        For i = 0 To 32
            Chart_centrale.Series.Add(New DataVisualization.Charting.Series(i))
            Chart_centrale.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.FastLine
            Chart_centrale.Series(i).Color = Color.Black
            Chart_centrale.Series(i).BorderWidth = 1
        Next


        ' Turns off any 3D view left by the 3D button.
        Chart_centrale.ChartAreas(0).Area3DStyle.Enable3D = False

        Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Interval = -1
        Chart_centrale.ChartAreas(0).AxisX.Title = "Hz"
        Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2
        Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Format = "#.#"
        Chart_centrale.ChartAreas(0).AxisY.Maximum = 100
        Chart_centrale.ChartAreas(0).AxisY.Minimum = 0

        If (RadioButton_lin.Checked = True) Then '-- lineare per asse X
            Chart_centrale.ChartAreas(0).AxisX.Interval = Fs / 20
            Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Enabled = True
            Chart_centrale.ChartAreas(0).AxisX.MinorTickMark.Enabled = False
            Chart_centrale.ChartAreas(0).AxisX.MinorGrid.Enabled = False
            Chart_centrale.ChartAreas(0).AxisX.Minimum = 0
            Chart_centrale.ChartAreas(0).AxisX.IsLogarithmic = False
        Else
            Chart_centrale.ChartAreas(0).AxisX.Interval = AutoSize
            Chart_centrale.ChartAreas(0).AxisX.LabelStyle.Enabled = True
            Chart_centrale.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
            Chart_centrale.ChartAreas(0).AxisX.MinorGrid.Enabled = True
            Chart_centrale.ChartAreas(0).AxisX.Minimum = 0.1
            Chart_centrale.ChartAreas(0).AxisX.IsLogarithmic = True
            Chart_centrale.ChartAreas(0).AxisX.LogarithmBase = 10 ' scala logaritmica
        End If

        Chart_centrale.Series(0).Color = Color.White
        Chart_centrale.Series(0).Points.AddXY(1, 1)
        Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2

        ' Runs after Chart_x, Chart_y, Chart_z and Chart_HVSR lost all their series above.
        Call setta_grafici_HVSR()
    End Sub

    Private Sub Chart_centrale_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart_centrale.MouseDown
        ' Legge il cursore ascissa sul chart 
        Dim x As Single

        ' In the log branch the position is treated as a base-10 exponent. A position of 1.5 gives
        ' 10 ^ 1.5, shown as "31.62 Hz" with the "f" format.
        x = Chart_centrale.ChartAreas(0).CursorX.Position

        If RadioButton_lin.Checked Then
        Else
            x = 10 ^ x
        End If

        Label_freq.Text = Format(x, "f") + " Hz"

    End Sub

    Private Sub RadioButton_y_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_y.CheckedChanged
        ' CheckedChanged also fires when a button is cleared, so the trace is redrawn only for the
        ' button becoming checked. The step incr_graph_temp comes from Load.
        If RadioButton_y.Checked = True Then
            Chart2.Series(0).Points.Clear()
            gain = 0
            Call auto_gain_y(gain, N_samples, Table)

            For n = 0 To N_samples - 1 Step incr_graph_temp

                Chart2.Series(0).Points.AddXY(n, Table(1, n) * graph_ampl) '---  y axes
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same as the y handler, but for channel 2 with auto_gain_z.
    ''' </summary>
    Private Sub RadioButton_z_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_z.CheckedChanged
        If RadioButton_z.Checked = True Then
            Chart2.Series(0).Points.Clear()
            gain = 0
            Call auto_gain_z(gain, N_samples, Table)

            For n = 0 To N_samples - 1 Step incr_graph_temp
                Chart2.Series(0).Points.AddXY(n, Table(2, n) * graph_ampl) '--- z axes
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs on mouse clicks only; the CheckedChanged handler for this button at the end of the
    ''' class is empty.
    ''' </summary>
    Private Sub RadioButton_x_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton_x.MouseClick
        If RadioButton_x.Checked = True Then
            Chart2.Series(0).Points.Clear()
            gain = 0
            Call auto_gain_x(gain, N_samples, Table)

            For n = 0 To N_samples - 1 Step incr_graph_temp
                Chart2.Series(0).Points.AddXY(n, Table(0, n) * graph_ampl) '--- x axes
            Next
        End If
    End Sub

    Private Sub Button_old_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_old.Click
        '---------------------------------------------------------------------------
        Dim i As Integer
        Dim X_s_max, X_s_min As Single
        ''---------------------------------------
        If (N_samples > 16384) Then N_samples = 16384  '-- limitare i campioni

        If (N_samples = 0) Then Exit Sub

        ' Same counter rule as Evaluate: series 1 to 32, then only the message until CLEAN or HVSR
        ' resets it.
        N_spettro = N_spettro + 1
        If (N_spettro > 32) Then
            MsgBox("Clear Chart to Proceed", MsgBoxStyle.YesNo)
        Else
            Label_msg.Visible = True
            Label_msg.Text = "WAIT..."


            '---- tracciamento spettro
            If RadioButton_x.Checked = True Then
                traccia_spettro = 0
                Chart_centrale.Series(N_spettro).Color = Color.Red
            ElseIf RadioButton_y.Checked = True Then
                traccia_spettro = 1
                Chart_centrale.Series(N_spettro).Color = Color.Blue
            ElseIf RadioButton_z.Checked = True Then
                traccia_spettro = 2
                Chart_centrale.Series(N_spettro).Color = Color.Green
            End If

            Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2
            ' ReDim without Preserve clears X_s, so any nonzero values read below are written by
            ' calcola_spettro_old, which receives the channel and length.
            ReDim X_s(N_samples)
            ''---------------------------------------------------

            Call calcola_spettro_old(traccia_spettro, N_samples)

            X_s_max = 0
            X_s_min = 0


            ' Unlike Evaluate, these loops include index N_samples / 2, which plots at exactly Fs
            ' / 2.
            For i = 1 To (N_samples / 2)

                If (X_s(i) > X_s_max) Then
                    X_s_max = X_s(i)
                End If

                If (X_s(i) < X_s_min) Then
                    X_s_min = X_s(i)
                End If
            Next

            If (X_s_max = X_s_min) Then
                graph_ampl = 1
            Else
                graph_ampl = Chart_centrale.ChartAreas(0).AxisY.Maximum / (X_s_max - X_s_min)
            End If

            For i = 1 To (N_samples / 2)
                Chart_centrale.Series(N_spettro).Points.AddXY(i * Fs / N_samples, graph_ampl * (X_s(i)))
            Next
            Label_msg.Visible = False
        End If
    End Sub

   
   

    ''' <summary>
    ''' Acts only when the button becomes checked and restores the linear axis from 0 to Fs / 2 in
    ''' Fs / 20 steps. The logarithmic settings come from RadioButton_log's click handler.
    ''' </summary>
    Private Sub RadioButton_lin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_lin.CheckedChanged
        If (RadioButton_lin.Checked = True) Then '-- lineare per asse X
            Chart_centrale.ChartAreas(0).AxisX.Interval = Fs / 20
            Chart_centrale.ChartAreas(0).AxisX.MinorTickMark.Enabled = False
            Chart_centrale.ChartAreas(0).AxisX.MinorGrid.Enabled = False
            Chart_centrale.ChartAreas(0).AxisX.IsLogarithmic = False
            Chart_centrale.ChartAreas(0).AxisX.Minimum = 0
            Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2
        End If
    End Sub

    Private Sub Button_3D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3D.Click
        Dim X_s_max, X_s_min As Single
        Dim i, j As Integer

        If (N_samples = 0) Then Exit Sub

        '-----------------------------------

        Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2
        ' Make a default 3D rectangular area. 
   

        Chart_centrale.ChartAreas(0).Area3DStyle.Enable3D = True
        ' Inclination and Rotation are in degrees. The 17 segments below each get their own series
        ' in this 3D area.
        Chart_centrale.ChartAreas(0).Area3DStyle.PointDepth = 1000
        Chart_centrale.ChartAreas(0).Area3DStyle.PointGapDepth = 1000
        Chart_centrale.ChartAreas(0).Area3DStyle.Inclination = 50
        Chart_centrale.ChartAreas(0).Area3DStyle.Rotation = 30
        Chart_centrale.ChartAreas(0).Area3DStyle.Perspective = 0
        Chart_centrale.ChartAreas(0).Area3DStyle.IsRightAngleAxes = False
        Chart_centrale.ChartAreas(0).Area3DStyle.LightStyle = -1
        '--- pulire 3d chart
        For i = 0 To 32
            Chart_centrale.Series(i).Points.Clear()
        Next
        '-------------------------------------------------
        ReDim Re(N_samples)
        ReDim Im(N_samples)
        ' Segment j starts at sample j * N_samples and reads N_samples + 1 samples, so 17 segments
        ' need at least 17 * N_samples + 1 samples per channel. With N_samples = 1024, segment 2
        ' starts at sample 2048.
        For j = 0 To 16
            If RadioButton_x.Checked = True Then
                traccia_spettro = 0
                Chart_centrale.Series(j).Color = Color.Red
            ElseIf RadioButton_y.Checked = True Then
                traccia_spettro = 1
                Chart_centrale.Series(j).Color = Color.Blue
            ElseIf RadioButton_z.Checked = True Then
                traccia_spettro = 2
                Chart_centrale.Series(j).Color = Color.Green
            End If

            Chart_centrale.Series(j).ChartType = DataVisualization.Charting.SeriesChartType.FastLine
            Chart_centrale.Series(j).BorderWidth = 1
            For i = 0 To N_samples
                ' Unlike Evaluate, samples go in from index 0, not 1.
                Re(i) = Table(traccia_spettro, i + j * N_samples)
                Im(i) = 0
            Next
            Call calcola_spettro(inverse_FFT, Re, Im, N_samples)  '--- calcolo spettro di tutti i segmenti

            For i = 1 To (N_samples / 2)
                ' Moves elements 2 to N_samples / 2 + 1 down by one; element 0 keeps what the FFT
                ' left there.
                Re(i) = Re(i + 1) '--- fare uno shift
                Im(i) = Im(i + 1)
            Next i

            ' X_s is not resized here and keeps the size from the last Evaluate or OLD run.
            For i = 1 To (N_samples / 2)
                X_s(i) = Math.Sqrt((Re(i) ^ 2) + (Im(i) ^ 2))
            Next

            X_s_max = 0
            X_s_min = 0
            For i = 1 To (N_samples / 2)
                If (X_s(i) > X_s_max) Then X_s_max = X_s(i)
                If (X_s(i) < X_s_min) Then X_s_min = X_s(i)
            Next
            ' Each segment is scaled to its own peak, so the 3D view compares shapes between
            ' segments, not absolute levels.
            If (X_s_max = X_s_min) Then
                graph_ampl = 1
            Else
                graph_ampl = Chart_centrale.ChartAreas(0).AxisY.Maximum / (X_s_max - X_s_min)
            End If


            For i = 1 To (N_samples / 2)
                Chart_centrale.Series(j).Points.AddXY(i * Fs / N_samples, graph_ampl * (X_s(i)))
            Next
            ' Lets the form repaint and handle input between segments, so the segments appear one
            ' by one.
            Application.DoEvents()
        Next
        '---------------------------------------
    End Sub

    Private Sub RadioButton_log_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton_log.MouseClick
        'scala logaritmica
        If (RadioButton_log.Checked = True) Then
            Chart_centrale.ChartAreas(0).AxisX.Interval = AutoSize
            Chart_centrale.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
            Chart_centrale.ChartAreas(0).AxisX.MinorGrid.Enabled = True
            Chart_centrale.ChartAreas(0).AxisX.Minimum = 0.1
            Chart_centrale.ChartAreas(0).AxisX.IsLogarithmic = True
            Chart_centrale.ChartAreas(0).AxisX.LogarithmBase = 10 '  scala logaritmica
            Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2
        End If

    End Sub

   
    Private Sub Button_HVSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_HVSR.Click
        '-----------------------------------------------------
        '------------ Visualizz HVSR --------------------------------------------------

        Button_HVSR.Enabled = False

        Chart_x.Series.Clear()
        Chart_y.Series.Clear()
        Chart_z.Series.Clear()
        Chart_HVSR.Series.Clear()


        ' Resets the spectrum counter and empties the spectrum series, so the next evaluation
        ' starts again at series 1 on a clear chart.
        N_spettro = 0
        For i As Integer = 1 To 32
            Chart_centrale.Series(i).Points.Clear()
        Next

        '--- calcola spettro 

        Call setta_grafici_HVSR()

        form_HVSR.Show()
        Button_HVSR.Enabled = True
    End Sub

    Private Sub Button2_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Re_x(), Im_x() As Single

        Dim i As Integer
        ' Applies the same power-of-two rounding as Evaluate to the shared N_samples, so 1000
        ' samples becomes 512. This method has no Handles clause.
        For i = 0 To 20
            If (2 ^ i > N_samples) Then
                N_samples = 2 ^ (i - 1)
                Exit For
            End If
        Next i
        '--- prova a guardare hvsr

        Dim Re_xc(), Im_xc() As Double
        ReDim Re_xc(N_samples), Im_xc(N_samples)
        ReDim Re_x(N_samples), Im_x(N_samples)


    End Sub

    Private Sub Chart_HVSR_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart_HVSR.MouseDown
        ' Legge il cursore ascissa sul chart 
        Dim x As Single

        ' Always reads the position as a base-10 exponent and shows the result in both the title
        ' bar and Label_freq.
        x = Chart_HVSR.ChartAreas(0).CursorX.Position
        x = 10 ^ x
        Me.Text = Format(x, "f") + " Hz"
        Label_freq.Text = Me.Text


    End Sub

    Private Sub Chart_HVSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chart_HVSR.Click

    End Sub

    Private Sub Chart_x_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chart_x.Click

    End Sub

    Private Sub Chart_x_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart_x.MouseDown
        ' Legge il cursore ascissa sul chart 
        Dim x As Single

        ' Shows the frequency in the title bar only, leaving Label_freq unchanged; Chart_y and
        ' Chart_z below do the same.
        x = Chart_x.ChartAreas(0).CursorX.Position
        x = 10 ^ x
        Me.Text = Format(x, "f") + " Hz"
    End Sub

    Private Sub Chart_y_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chart_y.Click

    End Sub

    Private Sub Chart_y_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart_y.MouseDown
        ' Legge il cursore ascissa sul chart 
        Dim x As Single

        x = Chart_y.ChartAreas(0).CursorX.Position
        x = 10 ^ x
        Me.Text = Format(x, "f") + " Hz"

    End Sub

    Private Sub Chart_z_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chart_z.Click

    End Sub

    Private Sub Chart_z_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart_z.MouseDown
        ' Legge il cursore ascissa sul chart 
        Dim x As Single

        x = Chart_z.ChartAreas(0).CursorX.Position
        x = 10 ^ x
        Me.Text = Format(x, "f") + " Hz"
    End Sub

    ''' <summary>
    ''' The Evaluate, HVSR, CLEAN and Button1 buttons show the hand cursor on hover; the leave
    ''' handlers put the arrow back.
    ''' </summary>
    Private Sub Button_HVSR_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_HVSR.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Button_evaluate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_evaluate.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Button_evaluate_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_evaluate.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub Button_HVSR_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_HVSR.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub Button_clean_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_clean.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Button1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Puts the arrow cursor back when Button1's window handle is destroyed, for example when the
    ''' form is disposed.
    ''' </summary>
    Private Sub Button1_HandleDestroyed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.HandleDestroyed
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub Button_clean_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_clean.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub RadioButton_x_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_x.CheckedChanged
    End Sub

End Class
