Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.IO
Imports System.Threading
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
''' <summary>
''' Members of a Module are Shared: one copy of each variable serves every caller.
''' </summary>
Module Varie
    '*****************************************************
    ' aggiorna graf x in base al gain e all' intervallo di campionamento
    '*****************************************************
    Public Sub grafico_x(ByVal gain As Integer, ByVal N_samples As Long, ByVal a(,) As Single, ByVal incr_graph_temp As Integer)
        Dim i As Long

        ' auto_gain_x stores the scale in the shared graph_ampl, which the loop below multiplies
        ' into every point; with gain 0 the range of row 0, widened to include zero, is stretched
        ' to 20000 units, the full -10000..10000 height set by setta_grafico_tempo.
        auto_gain_x(gain, N_samples, a)

        ' incr_graph_temp thins the plot: with N_samples 1000 and a step of 4 only indexes 0, 4,
        ' ..., 996 are drawn, 250 points. The X value is the sample index, not seconds.
        For i = 0 To N_samples - 1 Step incr_graph_temp
            ' Points are appended, so the caller clears Series(0) first, as mostra_cond does;
            ' otherwise the new trace is added after the old one.
            Call Form_base.Chart_time_x.Series(0).Points.AddXY(i, (a(0, i) * graph_ampl))

        Next
    End Sub
    '*****************************************************
    ' aggiorna graf y in base al gain e all' intervallo di campionamento
    '*****************************************************
    Public Sub grafico_y(ByVal gain As Integer, ByVal N_samples As Long, ByVal a(,) As Single, ByVal incr_graph_temp As Integer)
        Dim i As Long
        ' Same sequence as grafico_x on row 1 and the y chart; graph_ampl is recomputed here, so
        ' the x scale is not reused.
        auto_gain_y(gain, N_samples, a)
        For i = 0 To N_samples - 1 Step incr_graph_temp
            Call Form_base.Chart_time_y.Series(0).Points.AddXY(i, (a(1, i) * graph_ampl))

        Next
    End Sub
    '*****************************************************
    ' aggiorna graf z in base al gain e all' intervallo di campionamento
    '*****************************************************
    Public Sub grafico_z(ByVal gain As Integer, ByVal N_samples As Long, ByVal a(,) As Single, ByVal incr_graph_temp As Integer)
        Dim i As Long
        ' Row 2 feeds the z chart, again scaled by its own freshly computed graph_ampl.
        auto_gain_z(gain, N_samples, a)
        For i = 0 To N_samples - 1 Step incr_graph_temp
            Call Form_base.Chart_time_z.Series(0).Points.AddXY(i, (a(2, i) * graph_ampl))
        Next

    End Sub
    '************************************************************
    Public Sub mostra_cond()
        ' Acquires durata_running blocks, stacks them per axis in Table, removes each axis's mean
        ' and redraws the three time charts; the shared N_samples is reset to the new length.
        Dim i, j, stato As Integer
        Dim i1 As Double

        ' Each block adds buffer_ricezione_continua / 6 samples per axis; with a buffer of 600 and
        ' durata_running 160 that is 100 per block and a last column index of 16000. ReDim
        ' discards the previous Table, so an earlier recording is lost here.
        ReDim Table(3, durata_running * buffer_ricezione_continua / 6)

        mediax = 0
        mediay = 0
        mediaz = 0
        For i = 0 To durata_running - 1 Step 1 '160 sec

            ' ricN's result picks the branch: 0 shows ERROR and skips the block without filling
            ' it; 2 leaves the routine at once, with no mean removal and no redraw; any other
            ' value copies the block from dati_x, dati_y and dati_z.
            stato = ricN(ALT, Timeout)
            If stato = 0 Then
                Form_base.Label_msg.Visible = True
                Form_base.Label_msg.Text = "ERROR"

            ElseIf stato = 2 Then
                Exit Sub
            Else
                Form_base.Label_msg.Visible = False
                ' i1 runs from 0 to the block length inclusive, so each block also writes the slot
                ' where the next block begins, which the next block's first sample then
                ' overwrites. With 100 per block, block 0 fills 0..100 and block 1 starts at 100.
                For i1 = 0 To buffer_ricezione_continua / 6
                    Table(0, i1 + i * buffer_ricezione_continua / 6) = dati_x(i1)
                Next
                For i1 = 0 To buffer_ricezione_continua / 6
                    Table(1, i1 + i * buffer_ricezione_continua / 6) = dati_y(i1)
                Next
                For i1 = 0 To buffer_ricezione_continua / 6
                    Table(2, i1 + i * buffer_ricezione_continua / 6) = dati_z(i1)
                Next

            End If

        Next

        For j = 0 To durata_running * buffer_ricezione_continua / 6
            mediax = mediax + Table(0, j)
        Next
        ' The mean is the sum divided by durata_running times the block length; 160 blocks of 100
        ' give a divisor of 16000.
        mediax = mediax / (durata_running * buffer_ricezione_continua / 6)
        For j = 0 To durata_running * buffer_ricezione_continua / 6
            mediay = mediay + Table(1, j)
        Next

        mediay = mediay / (durata_running * buffer_ricezione_continua / 6)
        For j = 0 To durata_running * buffer_ricezione_continua / 6
            mediaz = mediaz + Table(2, j)
        Next
        mediaz = mediaz / (durata_running * buffer_ricezione_continua / 6)

        ' Subtracting the three means centres every trace on zero, which suits the symmetric
        ' -10000..10000 chart axes and the automatic gain.
        For j = 0 To durata_running * buffer_ricezione_continua / 6
            Table(0, j) = Table(0, j) - mediax
            Table(1, j) = Table(1, j) - mediay
            Table(2, j) = Table(2, j) - mediaz

        Next

        ' The new length is later read by filtra_segnale_tempo, operazione_filtraggio and
        ' setta_grafico_tempo.
        N_samples = durata_running * buffer_ricezione_continua / 6
        Form_base.Chart_time_x.Series(0).Points.Clear()
        ' Step 1 draws every sample; gain is the module-wide setting, 0 selecting automatic
        ' scaling.
        Call grafico_x(gain, N_samples, Table, 1)
        Form_base.Chart_time_y.Series(0).Points.Clear()

        Call grafico_y(gain, N_samples, Table, 1)

        Form_base.Chart_time_z.Series(0).Points.Clear()

        Call grafico_z(gain, N_samples, Table, 1)

    End Sub
    '******************************************************
    Public Function Ts_display() As String
        ' Formats the sampling period 1/Fs with a unit chosen by Fs: 500 gives 0.002 sec, 1000
        ' gives 1 msec and 16000 gives 62.5 usec. The number follows the current culture, so the
        ' decimal mark may be a comma. An Fs not listed leaves Ts_sec unassigned and the function
        ' returns Nothing.
        Dim Ts_sec As String

        Select Case Fs
            Case 125
                Ts_sec = 1 / Fs & " sec"

            Case 250
                Ts_sec = 1 / Fs & " sec"

            Case 500
                Ts_sec = 1 / Fs & " sec"

            Case 1000
                Ts_sec = 1000 / Fs & " msec"

            Case 2000
                Ts_sec = 1000 / Fs & " msec"

            Case 4000
                Ts_sec = 1000 / Fs & " msec"

            Case 8000
                Ts_sec = 1000 / Fs & " msec"

            Case 16000
                Ts_sec = 1000000 / Fs & " usec"

            Case 32000
                Ts_sec = 1000000 / Fs & " usec"

        End Select
        Ts_display = Ts_sec
    End Function
    '***********************************************************
    Public Sub update_progr_bar(ByVal i As Integer)
        ' DoEvents lets the form repaint and also runs any pending event handlers; the Sleep then
        ' blocks the UI thread for 100 ms on each call.
        Form_base.ProgressBar1.Value = 10
        Application.DoEvents()
        Threading.Thread.Sleep(100)
    End Sub
    '**********************************************************
    Public Sub leggi_init()

        ' Reads the defaults from init.txt in the program's folder, one value per line: hours,
        ' minutes, seconds and Fs, the same four lines save_init writes.
        Dim appInfo As AssemblyInfo = My.Application.Info
        Dim path As String = appInfo.DirectoryPath & "\init.txt"

        If File.Exists(path) Then
            Try
                Dim sLine() As String
                ' Each line is converted to a number implicitly; text that is not numeric, or a
                ' file with fewer than four lines, throws and lands in the Catch.
                sLine = System.IO.File.ReadAllLines(path)
                ore = sLine(0) 'ore
                ' Out-of-range values are clamped, not rejected: 30 hours becomes 24, -5 minutes
                ' becomes 0.
                If ore > 24 Then ore = 24 'limiti
                If ore < 0 Then ore = 0 'limiti
                minuti = sLine(1)
                If minuti > 59 Then minuti = 59
                If minuti < 0 Then minuti = 0
                secondi = sLine(2)
                If secondi > 59 Then secondi = 59
                If secondi < 0 Then secondi = 0
                Fs = sLine(3)
                ' Only 250 and 500 are accepted; any other rate, 1000 for example, falls back to
                ' 500.
                If Fs <> 500 And Fs <> 250 Then Fs = 500
            Catch
                ' The defaults below reset only N_samples, Fs and NO_DC: hours, minutes or seconds
                ' parsed before the failing line keep their values.
                GoTo no_file

            End Try
            ' A successful read returns here, leaving N_samples and NO_DC unchanged.
            Exit Sub
        End If
no_file:
        N_samples = 256
        Fs = 500
        NO_DC = False

    End Sub
    '*************************************************************
    ' calcola il gain dell' asse x per il disegno dei grafici
    '*************************************************************
    Public Sub auto_gain_x(ByVal gain As Integer, ByVal N_samples As Integer, ByVal a(,) As Single)
        ' Picks the plotting scale for row 0. vmax and vmin start at 0, so the range always
        ' includes zero, and the scan starts at index 1. Gain 0 is automatic: samples from -1000
        ' to 1000 give 20000 / 2000 = 10 and fill -10000..10000. Gains 1, 10, 100 and 1000 give
        ' fixed factors from 0.001 to 1; any other gain leaves graph_ampl as the previous call set
        ' it.
        Dim i As Integer
        Dim vmax, vmin As Single


        vmax = 0 : vmin = 0
        For i = 1 To N_samples - 1
            If a(0, i) > vmax Then vmax = a(0, i)
            If a(0, i) < vmin Then vmin = a(0, i)
        Next
        Select Case gain

            Case 0
                ' A flat or all-zero trace has no range; scale 1 avoids dividing by zero.
                If vmax = vmin Then
                    graph_ampl = 1
                Else
                    graph_ampl = 20000 / (vmax - vmin)

                End If
            Case 1
                graph_ampl = 0.001
            Case 10
                graph_ampl = 0.01
            Case 100
                graph_ampl = 0.1
            Case 1000
                graph_ampl = 1.0
        End Select

    End Sub
    '*************************************************************
    ' calcola il gain dell' asse y per il disegno dei grafici
    '*************************************************************
    Public Sub auto_gain_y(ByVal gain As Integer, ByVal N_samples As Integer, ByVal a(,) As Single)
        ' Same rules as auto_gain_x, applied to row 1.
        Dim i As Integer
        Dim vmax, vmin As Single


        vmax = 0 : vmin = 0
        For i = 1 To N_samples - 1
            If a(1, i) > vmax Then vmax = a(1, i)
            If a(1, i) < vmin Then vmin = a(1, i)
        Next


        Select Case gain

            Case 0
                If vmax = vmin Then
                    graph_ampl = 1
                Else
                    graph_ampl = 20000 / (vmax - vmin)

                End If
            Case 1
                graph_ampl = 0.001
            Case 10
                graph_ampl = 0.01
            Case 100
                graph_ampl = 0.1
            Case 1000
                graph_ampl = 1.0
        End Select

    End Sub
    '*************************************************************
    ' calcola il gain dell' asse z per il disegno dei grafici
    '*************************************************************
    Public Sub auto_gain_z(ByVal gain As Integer, ByVal N_samples As Integer, ByVal a(,) As Single)
        ' Same rules as auto_gain_x, applied to row 2; the result overwrites the shared graph_ampl
        ' again.
        Dim i As Integer
        Dim vmax, vmin As Single


        vmax = 0 : vmin = 0
        For i = 1 To N_samples - 1
            If a(2, i) > vmax Then vmax = a(2, i)
            If a(2, i) < vmin Then vmin = a(2, i)
        Next


        Select Case gain

            Case 0
                If vmax = vmin Then
                    graph_ampl = 1
                Else
                    graph_ampl = 20000 / (vmax - vmin)

                End If
            Case 1
                graph_ampl = 0.001
            Case 10
                graph_ampl = 0.01
            Case 100
                graph_ampl = 0.1
            Case 1000
                graph_ampl = 1.0
        End Select

    End Sub
    '**************************************************************
    ' abilita i comandi dell' interfaccia utente
    '**************************************************************
    Public Sub abil_menu()
        ' Counterpart of dis_menu: the same three toolbar buttons are turned back on.
        Form_base.ApriToolStripButton.Enabled = True

        Form_base.SalvaToolStripButton.Enabled = True
        Form_base.StampaToolStripButton.Enabled = True


    End Sub
    '*************************************************************
    ' disabilita tutti i  comandi dell' interfaccia utente

    Public Sub dis_menu()
        ' Turns off the three toolbar buttons that abil_menu enables; they stay off until
        ' abil_menu runs.
        Form_base.ApriToolStripButton.Enabled = False
        Form_base.SalvaToolStripButton.Enabled = False
        Form_base.StampaToolStripButton.Enabled = False
    End Sub
    '*************************************************************
    ' demodulatore I_Q
    ' returns and integer between 0 (min)and 4096 (max) 
    '*************************************************************
    Public Function power_detect(ByVal codice As Integer)
        ' Sends a 32-byte command and reads a 1-byte reply. Bytes 0 and 1 carry codice high and
        ' low: 1000 becomes 3 and 232. codice must lie in 0..65535; outside it the Byte assignment
        ' throws OverflowException. With no As clause the result type is Object.
        Dim out(63) As Byte

        Dim Timeout As Single

        '*** Segnale di Start  ****** 
        out(31) = Asc("0") '48
        out(0) = Int(codice / 256)
        out(1) = codice - out(0) * 256

        ' Only the first 32 of the 64 bytes are sent; bytes 2 to 30 stay zero and byte 31 holds
        ' the command character.
        Form_base.SerialPort1.Write(out, 0, 32)
        Timeout = 1000
        power_detect = Read_Nbytes(Timeout, 1)
    End Function
    '*****************************************************
    ' Legge Vbatt
    ' returns an integer between 0 and 1024
    '*****************************************************
    Public Function Leggi_Vbatt(ByVal codice As Integer)
        ' Same frame as power_detect with another command character in byte 31; the reply
        ' requested from Read_Nbytes is 2 bytes long, and the same 0..65535 limit on codice
        ' applies.
        Dim out(63) As Byte

        Dim Timeout As Single

        '*** Segnale di Start  ****** 
        out(31) = Asc(" ") '32
        out(0) = Int(codice / 256)
        out(1) = codice - out(0) * 256

        Form_base.SerialPort1.Write(out, 0, 32)
        Timeout = 1000
        Leggi_Vbatt = Read_Nbytes(Timeout, 2)
    End Function
    '*************************************************
    Public Sub calcola_spettro_old(ByVal traccia As Integer, ByVal N_camp As Integer)
        ' Direct DFT of row traccia of Table: for each bin i the samples are projected on a cosine
        ' and a sine of angle k1*i*k, and X_s(i) receives the unnormalised magnitude sqrt(re^2 +
        ' im^2). The work grows with the square of N_camp, against N log N for calcola_spettro.
        Dim i, k As Integer
        Dim re, im As Single
        Dim re_v(8192) As Single
        Dim Im_v(8192) As Single
        Dim k1 As Single

        ' k1 is the angle step per sample for bin 1; bin i advances i times faster.
        k1 = 2 * Math.PI / N_camp
        ' The bound (N_camp - 1) / 2 is rounded to even: N_camp 256 gives 127.5 and so 128, bins 0
        ' to 128. re_v and Im_v hold 8193 entries, which caps the usable bin count.
        For i = 0 To (N_camp - 1) / 2

            re = 0

            For k = 0 To N_camp - 1

                re = Table(traccia, k) * Math.Cos(k1 * i * k) + re
            Next

            re_v(i) = re ^ 2


        Next


        For i = 0 To (N_camp - 1) / 2

            im = 0

            For k = 0 To N_camp - 1

                im = Table(traccia, k) * Math.Sin(k1 * i * k) + im
            Next

            Im_v(i) = im ^ 2


        Next

        For i = 0 To (N_camp - 1) / 2

            ' Squares were stored above, so the magnitude needs only the square root of their sum.
            X_s(i) = Math.Sqrt(re_v(i) + Im_v(i))

        Next
    End Sub
    '************************************************
    ' calcolo Spettro dell' intero segnale visualizzato
    '************************************************
    Public Sub calcola_spettro(ByVal inverse_FFT As Boolean, ByVal Re() As Single, _
                               ByVal im() As Single, ByVal N_samples As Long)

        ' In-place radix-2 FFT on 1-based arrays Re(1..Nb) and im(1..Nb); element 0 is not used.
        ' Nb, the shared length, must be a power of two, since nu = log2(Nb) is rounded to a whole
        ' number of stages. The forward transform (inverse_FFT False) divides every input by Nb
        ' first, so the DC bin equals the mean of the samples; the inverse skips that scaling.
        Dim nu, lnu, le, le2 As Long
        Dim i As Long
        Dim j As Long
        Dim ip As Long
        Dim ui, vi As Single
        Dim ur_p As Single
        Dim ur_p1 As Single
        Dim ur_p2s As Single
        Dim ui_p As Single
        Dim ur_p_new, ui_p_new As Single
        Dim j_Nb As Long


        Dim c As Long
        Dim Flag As Long

        If (inverse_FFT = True) Then
            Flag = -1
        Else : Flag = 1
        End If

        Nb = N_samples 'numero di samples

        ' Example: Nb 1024 gives nu = 10 butterfly stages.
        nu = Math.Log(Nb) / Math.Log(2)

        If (Flag = 1) Then
            ' Scaling before the transform gives the same result as scaling after it, because the
            ' FFT is linear.
            For j_Nb = 1 To Nb
                Re(j_Nb) = Re(j_Nb) / Nb
                im(j_Nb) = im(j_Nb) / Nb
            Next
        End If
        le2 = Nb / 2
        j = 1
        ' Bit-reversal reordering: j tracks the bit-reversed partner of i, and each pair is
        ' swapped once, when i < j. For Nb 8, counting from 1, it swaps 2 with 5 and 4 with 7; the
        ' rest map to themselves.
        For i = 1 To Nb - 1
            If (i < j) Then

                ui = Re(j)
                vi = im(j)
                Re(j) = Re(i)
                im(j) = im(i)
                Re(i) = ui
                im(i) = vi
            End If
            c = le2
            ' Adds 1 to j in reversed bit order: set bits are cleared from the top half downward
            ' until a clear one is found and set.
            While (c < j)
                j = j - c
                c = c / 2
            End While
            j = j + c
        Next i

        ' Stage lnu combines blocks of le = 2^lnu elements: stage 1 pairs (1,2), (3,4), ..., and
        ' the last stage pairs i with i + Nb/2.
        For lnu = 1 To nu

            ur_p = 1.0 : ui_p = 0.0
            le = 2 ^ lnu
            le2 = le / 2
            ' ur_p1 and ur_p2s are the cosine and signed sine of the twiddle step pi/le2; Flag 1
            ' gives a negative sine, the forward sign, and Flag -1 the inverse.
            ur_p1 = Cos(Math.PI / le2)
            ur_p2s = Flag * (-1) * Math.Sin(Math.PI / le2)
            For j = 1 To le2

                ' Butterfly on i and ip = i + le2: ip's value times the current twiddle, (ui, vi),
                ' is subtracted into ip and added into i, for every block at stride le.
                i = j
                Do
                    ip = i + le2
                    ui = Re(ip) * ur_p - im(ip) * ui_p
                    vi = Re(ip) * ui_p + im(ip) * ur_p
                    Re(ip) = Re(i) - ui
                    im(ip) = im(i) - vi
                    Re(i) = Re(i) + ui
                    im(i) = im(i) + vi
                    i = i + le
                Loop While (i <= Nb)
                ' Rotating the twiddle by the step through a complex multiply avoids a Sin and Cos
                ' call per j; after j steps it equals the step raised to the power j.
                ur_p_new = (ur_p * ur_p1) - (ui_p * ur_p2s)
                ui_p_new = (ur_p * ur_p2s) + (ui_p * ur_p1)
                ur_p = ur_p_new
                ui_p = ui_p_new
            Next j
        Next lnu

    End Sub
    '*******************************************************************
    Public Function Tofloat(ByVal dato1 As Long, ByVal dato2 As Long, ByVal dato3 As Long, ByVal dato4 As Long) As Single
        '******************************************************************
        ' dati tre payload riconverte il numero indicato nel numero floating originale     
        Dim segno As Integer
        ' Decodes four bytes, most significant first, as an IEEE-754 single: sign bit, 8-bit
        ' exponent with bias 127 and 23-bit fraction with an implied leading 1. Example: 63, 128,
        ' 0, 0 gives 1.0 and 192, 0, 0, 0 gives -2.0.
        Dim esponente As Integer
        Dim numero As Single
        '##################################################################################################################
        '    trasforma la notazione ttn in floating     
        '############ proveniente da rs232 #######################
        segno = dato1 And 128


        If segno = 128 Then segno = 1
        ' The exponent spans two bytes: the low 7 bits of dato1 are its top bits and bit 7 of
        ' dato2 its lowest. 63 and 128 give 63*2 + 1 = 127, that is 2^0.
        esponente = (dato1 And 127) * 2

        If (dato2 And 128) = 128 Then esponente = esponente + 1
        ' Each fraction byte is shifted up one place and takes the top bit of the following byte
        ' as its lowest bit, so the three terms summed below add up to fraction / 2^23.
        If (dato3 And 128) = 128 Then
            dato2 = (dato2 And 127) * 2 + 1
        Else
            dato2 = (dato2 And 127) * 2
        End If

        If (dato4 And 128) = 128 Then
            dato3 = (dato3 And 127) * 2 + 1
        Else
            dato3 = (dato3 And 127) * 2
        End If
        dato4 = (dato4 And 127) * 2
        Dim dato2_d, dato3_d, dato4_d As Double
        dato2_d = dato2
        dato2_d = dato2_d / 256

        dato3_d = dato3
        dato3_d = dato3_d / 256
        dato3_d = dato3_d / 256
        dato4_d = dato4
        dato4_d = dato4_d / 256
        dato4_d = dato4_d / 256
        dato4_d = dato4_d / 256
        ' The implied 1 is always added, so exponent fields of 0 and 255 get no special handling:
        ' an exponent of 0 yields (1 + fraction) * 2^-127 rather than zero.
        numero = dato2_d + dato3_d + dato4_d + 1
        '*******************************************************
        ' calcola il numero floating 
        '*******************************************************
        Tofloat = (-1) ^ segno * (2 ^ (esponente - 127)) * numero
    End Function

    '*********************************************************
    'coefficienti del filtro
    ' calcola il passaBanda 50 Hz attorno a 50 Hz
    '*******************************************************
    Public Sub coeffF50Hz_500()
        ' Copies the stored set into Acoeff and Bcoeff at indexes 0 to 7; indexes 8 to 10, which
        ' filter also reads, keep their previous contents.
        Dim i As Integer
        For i = 0 To 7
            Acoeff(i) = ACoeff_50_500(i)
            Bcoeff(i) = BCoeff_50_500(i)
        Next i

    End Sub
    'coefficienti del filtro passa banda
    '*************************************************************
    ' calcola il passaBanda 10 Hz attorno a 50 Hz
    '**************************************************************
    Public Sub coeffF10Hz_500()
        ' Same copy, indexes 0 to 7 only, from ACoeff_10_500 and BCoeff_10_500.
        Dim i As Integer
        For i = 0 To 7
            Acoeff(i) = ACoeff_10_500(i)
            Bcoeff(i) = BCoeff_10_500(i)
        Next i

    End Sub
    '****************************************************************
    ' calcola il passaAlto 1 Hz  
    '******************************************************************
    Public Sub coeff_H_1_500()
        ' Same copy from Acoeff_H_1_500 and Bcoeff_H_1_500; filtra_segnale_tempo calls it before
        ' each high-pass operazione_filtraggio.
        Dim i As Integer
        For i = 0 To 7
            Acoeff(i) = Acoeff_H_1_500(i)
            Bcoeff(i) = Bcoeff_H_1_500(i)
        Next i

    End Sub
    '***************************************************
    ' calcola il passaBanda 250 Hz attorno a 8 Khz
    '*************************************************************
    Public Sub coeffF250Hz_8000()
        ' calcola il passaBanda 250 Hz attorno a 8 Khz

        Acoeff(0) = 6.990701E-05
        ' Only indexes 0 to 4 are set. Bcoeff(0) = 1 is the leading denominator term that filter
        ' never reads, and indexes 5 to 10 keep whatever an earlier loader left.
        Acoeff(1) = 0.00027962803
        Acoeff(2) = 0.00041944205
        Acoeff(3) = 0.00027962803
        Acoeff(4) = 6.990701E-05

        Bcoeff(0) = 1
        Bcoeff(1) = -3.4053147
        Bcoeff(2) = 4.3706326
        Bcoeff(3) = -2.5050187
        Bcoeff(4) = 0.5408131


    End Sub
    '***************************************************
    ' calcola il passaBanda 250 Hz attorno a 16 Khz
    '**************************************************************
    Public Sub coeffF250Hz_16000()


        ' Same layout as coeffF250Hz_8000: five numerator and five denominator terms, higher
        ' indexes untouched.
        Acoeff(0) = 5.026196E-06
        Acoeff(1) = 0.000020104784
        Acoeff(2) = 0.000030157176
        Acoeff(3) = 0.000020104784
        Acoeff(4) = 5.026196E-06

        Bcoeff(0) = 1
        Bcoeff(1) = -3.6980064
        Bcoeff(2) = 5.134458
        Bcoeff(3) = -3.1721294
        Bcoeff(4) = 0.7357578

    End Sub
    '******************************************************
    ' salva la configurazione corrente come default nel file init.txt
    '******************************************************
    Public Sub save_init()
        ' Scrive in init.txt le caratteristiche di default 
        Dim appInfo As AssemblyInfo = My.Application.Info
        ' init.txt sits in the program folder, where leggi_init looks for it.
        Dim path As String = appInfo.DirectoryPath & "\init.txt"
        ' Appending an empty string creates the file when it is absent, so DeleteFile always finds
        ' a file to remove; the four values are then appended to a new file.
        My.Computer.FileSystem.WriteAllText(path, "", True)
        My.Computer.FileSystem.DeleteFile(path)

        ' Values are separated by a lone carriage return; File.ReadAllLines in leggi_init treats
        ' CR as a line end, so they read back as four lines. Fs gets no terminator.
        My.Computer.FileSystem.WriteAllText(path, ore & vbCr, True)
        My.Computer.FileSystem.WriteAllText(path, minuti & vbCr, True)
        My.Computer.FileSystem.WriteAllText(path, secondi & vbCr, True)
        My.Computer.FileSystem.WriteAllText(path, Fs, True)

    End Sub
    '******************************************************
    ' crea un file formato saf 
    '******************************************************
    Public Sub salva_file()
        ' Writes the recording as a saf text file: a fixed header with Fs, the count N_camp and
        ' the start time from DateTimePicker1, then one line per sample.
        Dim anno, mese, giorno, ora, minuti As Integer

        anno = Form_base.DateTimePicker1.Value.Year
        mese = Form_base.DateTimePicker1.Value.Month
        giorno = Form_base.DateTimePicker1.Value.Day
        ora = Form_base.DateTimePicker1.Value.Hour
        ' This local minuti hides the module-wide minuti used by leggi_init and save_init, so
        ' START_TIME carries the date picker's minute.
        minuti = Form_base.DateTimePicker1.Value.Minute
        '---------------------------------------------------------------------
        Form_base.SaveFileDialog.Filter = "saf file|*.saf"
        Form_base.SaveFileDialog.Title = "Save a saf File"
        ' Cancel leaves the file of a previous save as it is.
        If Form_base.SaveFileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub


        ' If the file name is not an empty string save a new file
        '  edit file with DateTimePicker

        If Form_base.SaveFileDialog.FileName <> "" Then

            Dim file As String = Form_base.SaveFileDialog.FileName
            Dim a As Long

            ' File number 1 is fixed; if it is already open, FileOpen fails. The Finally closes it
            ' even when a Print throws.
            FileOpen(1, file, OpenMode.Output)
            Try
                ' Print adds no line ending, so each line ends only with the vbCr appended to it.
                Print(1, "SESAME ASCII data format (saf) v. 1    (this line must not be modified) " & vbCr)

                Print(1, "SAMP_FREQ =", Fs & vbCr)
                Print(1, "NDAT =", N_camp & vbCr)
                Print(1, "START_TIME =", anno, mese, giorno, ora, minuti & vbCr)
                Print(1, "CLIPPING SAMPLES = 0000000000 0000000000 0000000000" & vbCr)
                Print(1, "SENSOR_TYPE = seismometer" & vbCr)
                Print(1, "RESPFILE =" & vbCr)
                Print(1, "#The above response file is correlated only to the Z-channel" & vbCr)
                Print(1, "#The response file for the NS-channel is the following:" & vbCr)
                Print(1, "#" & vbCr)
                Print(1, "#The response file for the EW-channel is the following:" & vbCr)
                Print(1, "#" & vbCr)
                Print(1, "ACQ_SYSTEM = --" & vbCr)
                Print(1, "#SURVEY_NAME = --" & vbCr)
                Print(1, "STA_CODE =" & vbCr)
                Print(1, "STA_COORD_TYPE = 0" & vbCr)
                Print(1, "STA_X = 0" & vbCr)
                Print(1, "STA_Y = 0" & vbCr)
                Print(1, "STA_Z = 0" & vbCr)
                Print(1, "NORTH_ROT = 0" & vbCr)
                Print(1, "units = Counts" & vbCr)
                Print(1, "CH0_ID = V" & vbCr)
                Print(1, "CH1_ID = N" & vbCr)
                Print(1, "CH2_ID = E" & vbCr)
                Print(1, "####--------------------------------" & vbCr)
                ' Columns go row 2, row 1, row 0 of Table, matching CH0_ID V, CH1_ID N and CH2_ID
                ' E in the header.
                For a = 0 To N_camp
                    Print(1, Table(2, a), Table(1, a), Table(0, a) & vbCr)
                Next

            Finally
                FileClose(1)
            End Try

        End If

    End Sub
    '********************************************************************
    Public Sub spettro_comp_xyz(ByVal xin() As Single, ByVal N_camp As Long)
        ' Computes the spectrum of one window: samples are copied into the shared Re and Im,
        ' transformed by calcola_spettro and shifted back so that Re(k), Im(k) hold bin k for k
        ' below N_camp / 2. Bin k lies at k * Fs / N_camp; with Fs 500 and 1024 samples the
        ' spacing is about 0.49 Hz. N_camp must be a power of two for the transform.
        Dim i As Long
        Dim k As Double

        ' Longer inputs are truncated to 524288 samples after a warning.
        If N_camp > 512 * 1024 Then
            N_camp = 512 * 1024
            MsgBox("Signal too long, Spectrum reduced to first 524288 samples")

        End If
        ' ReDim discards earlier contents. The FFT reads elements 1..N_camp, so sample i goes to
        ' element i + 1.
        ReDim Re(N_camp)
        ReDim Im(N_camp)

        For i = 0 To N_camp - 1

            Re(i + 1) = xin(i)
            Im(i + 1) = 0

        Next

        ' inverse_FFT is the module-wide flag; when False the result is divided by N_camp, so
        ' magnitudes do not grow with window length.
        Call calcola_spettro(inverse_FFT, Re, Im, N_camp)

        ' Shifting only the first half is enough, as evaluate_HVSR reads only bins below N_camp /
        ' 4; elements from N_camp / 2 on keep the 1-based layout.
        For k = 0 To N_camp / 2 - 1
            Re(k) = Re(k + 1)
            Im(k) = Im(k + 1)

        Next

    End Sub

    '***************************************************
    Public Function filter_old(ByVal traccia As Integer, ByVal N_samples As Long, ByVal x(,) As Single) As Single(,)
        ' 2-D variant of filter: row traccia of x is filtered into a copy of x, so the other rows
        ' come back unchanged. With no_filter True, x itself is returned, not a copy.
        Dim i, a As Long
        Dim retroazione, ingresso As Double
        Dim y(3, N_samples) As Single

        a = traccia
        ' Clone replaces the array just declared with a copy of x, giving y the bounds of x; its
        ' Single elements are independent of x.
        y = x.Clone()

        ' Output history starts from zero at index 0; the loop fills 1 to N_samples.
        y(a, 0) = 0

        If no_filter = False Then

            For i = 1 To N_samples

                ' i - 1 picks how many past terms exist: i = 3 (Case 2) reads indexes 2, 1 and 0;
                ' from i = 10 all ten past terms are used.
                Select Case (i - 1)
                    Case 0
                        retroazione = Bcoeff(1) * y(a, i - 1)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1)

                        y(a, i) = -retroazione + ingresso

                    Case 1

                        retroazione = Bcoeff(1) * y(a, i - 1) + Bcoeff(2) * y(a, i - 2)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1) + Acoeff(2) * x(a, i - 2)

                        y(a, i) = -retroazione + ingresso
                    Case 2
                        retroazione = Bcoeff(1) * y(a, i - 1) + Bcoeff(2) * y(a, i - 2) + Bcoeff(3) * y(a, i - 3)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1) + Acoeff(2) * x(a, i - 2) _
                                       + Acoeff(3) * x(a, i - 3)

                        y(a, i) = -retroazione + ingresso

                    Case 3
                        retroazione = Bcoeff(1) * y(a, i - 1) + Bcoeff(2) * y(a, i - 2) + Bcoeff(3) * y(a, i - 3) + Bcoeff(4) * y(a, i - 4)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1) + Acoeff(2) * x(a, i - 2) _
                                       + Acoeff(3) * x(a, i - 3) + Acoeff(4) * x(a, i - 4)
                        y(a, i) = -retroazione + ingresso
                    Case 4
                        retroazione = Bcoeff(1) * y(a, i - 1) + Bcoeff(2) * y(a, i - 2) + Bcoeff(3) * y(a, i - 3) _
                                     + Bcoeff(4) * y(a, i - 4) + Bcoeff(5) * y(a, i - 5)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1) + Acoeff(2) * x(a, i - 2) _
                                       + Acoeff(3) * x(a, i - 3) + Acoeff(4) * x(a, i - 4) + Acoeff(5) * x(a, i - 5)
                        y(a, i) = -retroazione + ingresso
                    Case 5
                        retroazione = Bcoeff(1) * y(a, i - 1) + Bcoeff(2) * y(a, i - 2) + Bcoeff(3) * y(a, i - 3) _
                                     + Bcoeff(4) * y(a, i - 4) + Bcoeff(5) * y(a, i - 5) + Bcoeff(6) * y(a, i - 6)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1) + Acoeff(2) * x(a, i - 2) _
                                       + Acoeff(3) * x(a, i - 3) + Acoeff(4) * x(a, i - 4) + Acoeff(5) * x(a, i - 5) + Acoeff(6) * x(a, i - 6)
                        y(a, i) = -retroazione + ingresso

                    Case 6


                        retroazione = Bcoeff(1) * y(a, i - 1) + Bcoeff(2) * y(a, i - 2) + Bcoeff(3) * y(a, i - 3) + _
                                     Bcoeff(4) * y(a, i - 4) + Bcoeff(5) * y(a, i - 5) + Bcoeff(6) * y(a, i - 6) + Bcoeff(7) * y(a, i - 7)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1) + Acoeff(2) * x(a, i - 2) _
                                       + Acoeff(3) * x(a, i - 3) + Acoeff(4) * x(a, i - 4) + Acoeff(5) * x(a, i - 5) + Acoeff(6) * x(a, i - 6) _
                                       + Acoeff(7) * x(a, i - 7)
                        y(a, i) = -retroazione + ingresso
                    Case 7

                        retroazione = Bcoeff(1) * y(a, i - 1) + Bcoeff(2) * y(a, i - 2) + Bcoeff(3) * y(a, i - 3) + _
                            Bcoeff(4) * y(a, i - 4) + Bcoeff(5) * y(a, i - 5) + Bcoeff(6) * y(a, i - 6) + Bcoeff(7) * y(a, i - 7) + Bcoeff(8) * y(a, i - 8)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1) + Acoeff(2) * x(a, i - 2) _
                                       + Acoeff(3) * x(a, i - 3) + Acoeff(4) * x(a, i - 4) + Acoeff(5) * x(a, i - 5) + Acoeff(6) * x(a, i - 6) _
                                       + Acoeff(7) * x(a, i - 7) + Acoeff(8) * x(a, i - 8)

                        y(a, i) = -retroazione + ingresso

                    Case 8

                        retroazione = Bcoeff(1) * y(a, i - 1) + Bcoeff(2) * y(a, i - 2) + Bcoeff(3) * y(a, i - 3) + _
                            Bcoeff(4) * y(a, i - 4) + Bcoeff(5) * y(a, i - 5) + Bcoeff(6) * y(a, i - 6) + Bcoeff(7) * y(a, i - 7) + Bcoeff(8) * y(a, i - 8) _
                            + Bcoeff(9) * y(a, i - 9)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1) + Acoeff(2) * x(a, i - 2) _
                                       + Acoeff(3) * x(a, i - 3) + Acoeff(4) * x(a, i - 4) + Acoeff(5) * x(a, i - 5) + Acoeff(6) * x(a, i - 6) _
                                       + Acoeff(7) * x(a, i - 7) + Acoeff(8) * x(a, i - 8) + Acoeff(9) * x(a, i - 9)
                        y(a, i) = -retroazione + ingresso


                    Case Else

                        retroazione = Bcoeff(1) * y(a, i - 1) + Bcoeff(2) * y(a, i - 2) + Bcoeff(3) * y(a, i - 3) + _
                            Bcoeff(4) * y(a, i - 4) + Bcoeff(5) * y(a, i - 5) + Bcoeff(6) * y(a, i - 6) + Bcoeff(7) * y(a, i - 7) + Bcoeff(8) * y(a, i - 8) _
                            + Bcoeff(9) * y(a, i - 9) + Bcoeff(10) * y(a, i - 10)

                        ingresso = Acoeff(0) * x(a, i) + Acoeff(1) * x(a, i - 1) + Acoeff(2) * x(a, i - 2) _
                                       + Acoeff(3) * x(a, i - 3) + Acoeff(4) * x(a, i - 4) + Acoeff(5) * x(a, i - 5) + Acoeff(6) * x(a, i - 6) _
                                       + Acoeff(7) * x(a, i - 7) + Acoeff(8) * x(a, i - 8) + Acoeff(9) * x(a, i - 9) + Acoeff(10) * x(a, i - 10)


                        y(a, i) = -retroazione + ingresso

                End Select
            Next
        Else
            y = x
        End If
        Return y
    End Function
    '*******************************************************************

    Public Function filter(ByVal N_samples As Long, ByVal x() As Single) As Single()
        ' Direct-form IIR recurrence. The output is y(i) = sum of Acoeff(k)*x(i-k) minus sum of
        ' Bcoeff(k)*y(i-k). retroazione holds the feedback (y) terms and ingresso the input (x)
        ' terms. Bcoeff(0) is never read and is taken as 1. Coefficients up to index 10 are read,
        ' so unused orders must hold 0. Arithmetic is in Single.
        ReDim y(N_samples)
        ' y has no local declaration, so the ReDim above gives a shared variable a new zeroed
        ' array of N_samples + 1 elements; an array returned by an earlier call stays intact. y(0)
        ' = 0 and x(0) are the only history at i = 1.
        Dim i As Long
        Dim retroazione, ingresso As Single

        For i = 1 To N_samples

            ' Example at i = 1 (Case 0): y(1) = Acoeff(0)*x(1) + Acoeff(1)*x(0) - Bcoeff(1)*y(0).
            ' Each case stops its sums at index 0.
            Select Case (i - 1)
                Case 0
                    retroazione = Bcoeff(1) * y(i - 1)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1)

                    y(i) = -retroazione + ingresso

                Case 1

                    retroazione = Bcoeff(1) * y(i - 1) + Bcoeff(2) * y(i - 2)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1) + Acoeff(2) * x(i - 2)

                    y(i) = -retroazione + ingresso
                Case 2
                    retroazione = Bcoeff(1) * y(i - 1) + Bcoeff(2) * y(i - 2) + Bcoeff(3) * y(i - 3)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1) + Acoeff(2) * x(i - 2) _
                                   + Acoeff(3) * x(i - 3)

                    y(i) = -retroazione + ingresso

                Case 3
                    retroazione = Bcoeff(1) * y(i - 1) + Bcoeff(2) * y(i - 2) + Bcoeff(3) * y(i - 3) + Bcoeff(4) * y(i - 4)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1) + Acoeff(2) * x(i - 2) _
                                   + Acoeff(3) * x(i - 3) + Acoeff(4) * x(i - 4)
                    y(i) = -retroazione + ingresso
                Case 4
                    retroazione = Bcoeff(1) * y(i - 1) + Bcoeff(2) * y(i - 2) + Bcoeff(3) * y(i - 3) _
                                 + Bcoeff(4) * y(i - 4) + Bcoeff(5) * y(i - 5)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1) + Acoeff(2) * x(i - 2) _
                                   + Acoeff(3) * x(i - 3) + Acoeff(4) * x(i - 4) + Acoeff(5) * x(i - 5)
                    y(i) = -retroazione + ingresso
                Case 5
                    retroazione = Bcoeff(1) * y(i - 1) + Bcoeff(2) * y(i - 2) + Bcoeff(3) * y(i - 3) _
                                 + Bcoeff(4) * y(i - 4) + Bcoeff(5) * y(i - 5) + Bcoeff(6) * y(i - 6)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1) + Acoeff(2) * x(i - 2) _
                                   + Acoeff(3) * x(i - 3) + Acoeff(4) * x(i - 4) + Acoeff(5) * x(i - 5) + Acoeff(6) * x(i - 6)
                    y(i) = -retroazione + ingresso

                Case 6


                    retroazione = Bcoeff(1) * y(i - 1) + Bcoeff(2) * y(i - 2) + Bcoeff(3) * y(i - 3) + _
                                 Bcoeff(4) * y(i - 4) + Bcoeff(5) * y(i - 5) + Bcoeff(6) * y(i - 6) + Bcoeff(7) * y(i - 7)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1) + Acoeff(2) * x(i - 2) _
                                   + Acoeff(3) * x(i - 3) + Acoeff(4) * x(i - 4) + Acoeff(5) * x(i - 5) + Acoeff(6) * x(i - 6) _
                                   + Acoeff(7) * x(i - 7)
                    y(i) = -retroazione + ingresso
                Case 7

                    retroazione = Bcoeff(1) * y(i - 1) + Bcoeff(2) * y(i - 2) + Bcoeff(3) * y(i - 3) + _
                        Bcoeff(4) * y(i - 4) + Bcoeff(5) * y(i - 5) + Bcoeff(6) * y(i - 6) + Bcoeff(7) * y(i - 7) + Bcoeff(8) * y(i - 8)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1) + Acoeff(2) * x(i - 2) _
                                   + Acoeff(3) * x(i - 3) + Acoeff(4) * x(i - 4) + Acoeff(5) * x(i - 5) + Acoeff(6) * x(i - 6) _
                                   + Acoeff(7) * x(i - 7) + Acoeff(8) * x(i - 8)

                    y(i) = -retroazione + ingresso

                Case 8

                    retroazione = Bcoeff(1) * y(i - 1) + Bcoeff(2) * y(i - 2) + Bcoeff(3) * y(i - 3) + _
                        Bcoeff(4) * y(i - 4) + Bcoeff(5) * y(i - 5) + Bcoeff(6) * y(i - 6) + Bcoeff(7) * y(i - 7) + Bcoeff(8) * y(i - 8) _
                        + Bcoeff(9) * y(i - 9)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1) + Acoeff(2) * x(i - 2) _
                                   + Acoeff(3) * x(i - 3) + Acoeff(4) * x(i - 4) + Acoeff(5) * x(i - 5) + Acoeff(6) * x(i - 6) _
                                   + Acoeff(7) * x(i - 7) + Acoeff(8) * x(i - 8) + Acoeff(9) * x(i - 9)
                    y(i) = -retroazione + ingresso


                ' From i = 10 every lag up to 10 exists, so the recurrence keeps this full form to
                ' the end.
                Case Else

                    retroazione = Bcoeff(1) * y(i - 1) + Bcoeff(2) * y(i - 2) + Bcoeff(3) * y(i - 3) + _
                        Bcoeff(4) * y(i - 4) + Bcoeff(5) * y(i - 5) + Bcoeff(6) * y(i - 6) + Bcoeff(7) * y(i - 7) + Bcoeff(8) * y(i - 8) _
                        + Bcoeff(9) * y(i - 9) + Bcoeff(10) * y(i - 10)

                    ingresso = Acoeff(0) * x(i) + Acoeff(1) * x(i - 1) + Acoeff(2) * x(i - 2) _
                                   + Acoeff(3) * x(i - 3) + Acoeff(4) * x(i - 4) + Acoeff(5) * x(i - 5) + Acoeff(6) * x(i - 6) _
                                   + Acoeff(7) * x(i - 7) + Acoeff(8) * x(i - 8) + Acoeff(9) * x(i - 9) + Acoeff(10) * x(i - 10)


                    y(i) = -retroazione + ingresso

            End Select
        Next

        Return y
    End Function
    '***************************************************************************************
    ' calcola il gain per riportare il grafico nel intervallo utile per il plot X dati
    '**************************************************************************************
    Public Function auto_gain(ByVal a() As Single, ByVal amp_graf As Integer, ByVal N_samples As Integer) As Single
        ' Returns, and also stores in graph_ampl, the factor that maps the range of
        ' a(1..N_samples), widened to include zero, onto amp_graf. An all-positive spectrum
        ' therefore has its maximum drawn at amp_graf: values up to 5 with amp_graf 100 give 20. A
        ' constant array gets 1.
        Dim i As Integer
        Dim vmax, vmin As Double

        vmax = 0 : vmin = 0
        ' Index 0 is excluded and index N_samples included, the same indexes evaluate_HVSR plots.
        For i = 1 To N_samples
            If a(i) > vmax Then vmax = a(i)
            If a(i) < vmin Then vmin = a(i)
        Next
        If vmax = vmin Then graph_ampl = 1 Else graph_ampl = amp_graf / (vmax - vmin)
        Return graph_ampl
    End Function
    '************************************************************************************************
    ' effettua il filtraggio prima di effettuare lo spettro.   
    '**************************************************************************************************
    Public Function FIR_old(ByVal i As Long, ByVal x_in() As Double) As Double
        ' Output of a 100-tap FIR at sample i: the sum of FIRCoef(k) * x_in(i - k) over taps with
        ' i - k >= 0, so the first 99 samples see a shortened filter. It also stores x_in(i) in
        ' element 0 of the shared array x.
        Dim k, Nsamples As Integer
        Dim somma As Double
        Nsamples = 100
        x(0) = x_in(i)
        For k = 0 To Nsamples - 1

            ' Jumping to label 10 skips the term, as Continue For would.
            If i - k < 0 Then GoTo 10
            somma = somma + FIRCoef(k) * x_in(i - k)
10:
        Next
        Return somma

    End Function
    '************************************************************************************************
    ' effettua il filtraggio prima di effettuare lo spettro.   
    '**************************************************************************************************
    Public Function FIR(ByVal traccia As Integer, ByVal i As Long, ByVal x_in(,) As Single) As Single(,)
        ' Same 100-tap sum for row traccia, written into y(traccia, i) of a new zero array sized
        ' by the shared N_samples; every other element of the result is 0. Example: i = 5 uses
        ' taps 0 to 5.
        Dim y(3, N_samples) As Single
        Dim k, Nsamples, a As Integer
        a = traccia
        Nsamples = 100
        For k = 0 To Nsamples - 1

            If i - k < 0 Then GoTo 10
            y(a, i) = y(a, i) + FIRCoef(k) * x_in(a, i - k)
10:
        Next
        Return y

    End Function

    ''' <summary>
    ''' Doubles elements 1 to N_samples of row traccia. The array is passed ByVal, but only the
    ''' reference is copied, so the caller's array is changed and the same array is returned.
    ''' </summary>
    Public Function windowing(ByVal traccia As Integer, ByVal a(,) As Double) As Double(,)
        Dim i, k As Long
        k = traccia
        For i = 1 To N_samples
            a(k, i) = 2 * a(k, i)
        Next

        Return a
    End Function

    '***************************************************************************************
    ' effettua lo smoothing utile per il plot dati
    '***************************************************************************************
    Public Function smoothing_old(ByVal N_samples As Long, ByVal x() As Single) As Single()
        ' Fixed-width smoothing: a 201-point triangle around i, weights rising in steps of 2/201
        ' to a peak next to the centre and falling back. Neighbours before index 0 are skipped,
        ' and the sum is divided by 201.
        Dim i As Long
        Dim k, dim_triang As Long
        '********************************************
        ' Finestratura triangolare
        '**************************************************************
        Dim bandWidth As Single
        Dim triangCoefs(1000) As Double
        Dim y(N_samples) As Single

        bandWidth = 1
        dim_triang = 201

        ' The first loop fills indexes 1 to 101, the second overwrites 101 to 200 with the falling
        ' side; indexes 0 and 201 stay 0.
        For k = 1 To Int(dim_triang / 2) + 1
            triangCoefs(k) = bandWidth * (2 * k / dim_triang)
        Next

        For k = 1 To Int(dim_triang / 2)

            triangCoefs(k + Int(dim_triang / 2)) = bandWidth * (1 - (2 * k) / dim_triang)

        Next

        For i = 0 To N_samples - 1


            For k = 0 To dim_triang

                If i + dim_triang / 2 - k >= 0 Then
                    y(i) = y(i) + x(i + dim_triang / 2 - k) * triangCoefs(k)
                End If

            Next k
            y(i) = y(i) / dim_triang
        Next i

        Return y

    End Function

    Public Function smoothing(ByVal N_samples As Long, ByVal x() As Single) As Single()
        ' Triangular smoothing of a spectrum. When Triang_band_cost is True, the width is fixed at
        ' smoothing_Triangolo_B forced to odd. Example: 10 or 11 both give 11. Otherwise the width
        ' grows with the index (smoothing_fattore_prop_triang * i). Example: a factor of 0.1 gives
        ' width 10 at i = 100.
        Dim i As Long
        Dim k_triang, n, dim_triang, half_triang As Integer
        '********************************************
        ' Finestratura triangolare
        '**************************************************************
        Dim bandWidth As Single
        ' triangCoefs has N_samples + 1 elements and the sum reads indexes up to the width, so the
        ' triangle width must not exceed N_samples in either branch.
        Dim triangCoefs(N_samples) As Double
        Dim y(N_samples) As Single

        bandWidth = 1

        If Triang_band_cost = True Then
            ' The weights sum to h, half the width rounded down, while the sum is divided by the
            ' full width 2h + 1: width 11 turns a constant c into 5c/11 away from the ends. Every
            ' bin is scaled alike, and auto_gain removes the factor before display.
            dim_triang = 2 * Int(smoothing_Triangolo_B / 2) + 1
            ' Rising side: indexes 1 to h + 1 get 2k / width; the falling loop then overwrites h +
            ' 1 to 2h with 1 - 2k / width. For width 11: 2/11 to 10/11 at indexes 1 to 5, then
            ' 9/11 down to 1/11 at 6 to 10.
            For k_triang = 1 To Int(dim_triang / 2) + 1
                triangCoefs(k_triang) = bandWidth * (2 * k_triang / dim_triang)
            Next

            For k_triang = 1 To Int(dim_triang / 2)

                triangCoefs(k_triang + Int(dim_triang / 2)) = bandWidth * (1 - (2 * k_triang) / dim_triang)

            Next

            half_triang = Int(dim_triang / 2)

            For i = 0 To N_samples - 1


                For n = 0 To dim_triang

                    ' Neighbours outside 0..N_samples-1 are dropped rather than padded, so the
                    ' first and last h bins come out smaller.
                    If i + half_triang - n >= 0 And i + half_triang - n < N_samples Then
                        y(i) = y(i) + x(i + half_triang - n) * triangCoefs(n)
                    End If

                Next n
                y(i) = y(i) / dim_triang
                ' DoEvents runs only when a smoothed value is negative; it lets the UI process
                ' messages and leaves y unchanged.
                If y(i) < 0 Then System.Windows.Forms.Application.DoEvents()
            Next
        Else


            For i = 0 To N_samples - 1

                ' The product is rounded to an Integer; with a factor of 0.1, i from 0 to 4 gives
                ' width 0 and is copied through below.
                dim_triang = smoothing_fattore_prop_triang * i
                ' A width that rounds to zero has no neighbours to average: the bin stays as it is.
                If dim_triang = 0 Then
                    y(i) = x(i)
                    Continue For
                End If
                ' Weights are rebuilt for each i in the shared triangCoefs; with a non-negative
                ' factor the width never shrinks, so each index read is either rewritten here or
                ' never written before.
                For k_triang = 1 To Int(dim_triang / 2) + 1
                    triangCoefs(k_triang) = bandWidth * (2 * k_triang / dim_triang)
                Next

                For k_triang = 1 To Int(dim_triang / 2)

                    triangCoefs(k_triang + Int(dim_triang / 2)) = bandWidth * (1 - (2 * k_triang) / dim_triang)

                Next

                For n = 0 To dim_triang

                    If i + dim_triang / 2 - n >= 0 And i + dim_triang / 2 - n <= N_samples - 1 Then
                        y(i) = y(i) + x(i + dim_triang / 2 - n) * triangCoefs(n)
                    End If

                Next n
                ' Dividing by the width gives about the same one-half scale as the constant-width
                ' branch: an even width 2h has weights summing to h.
                y(i) = y(i) / dim_triang
            Next i

        End If
        Return y

    End Function

    Public Sub setta_grafico_tempo()
        ' Rebuilds the three time charts with max_N_settori + 1 series each. Series 0 is the black
        ' FastLine trace that grafico_x, grafico_y and grafico_z fill; series 1 onward are
        ' LightCoral areas. Y is fixed at -10000..10000 to match the 20000-unit span of automatic
        ' gain, and X runs to N_samples, so this must run after N_samples holds the new length.
        Dim i As Integer

        ' gain 0 selects automatic scaling in auto_gain_x, auto_gain_y and auto_gain_z.
        gain = 0

        '#######################################################
        Form_base.Chart_time_z.Series.Clear()
        Form_base.Chart_time_x.Series.Clear()
        Form_base.Chart_time_y.Series.Clear()

        For i = 0 To max_N_settori

            ' New Series takes a name; Option Strict Off converts i to the text "0", "1" and so
            ' on.
            Form_base.Chart_time_z.Series.Add(New Series(i)) 'nomeserie
            Form_base.Chart_time_x.Series.Add(New Series(i)) 'nomeserie
            Form_base.Chart_time_y.Series.Add(New Series(i)) 'nomeserie

        Next

        For i = 1 To max_N_settori
            '   colore
            Form_base.Chart_time_z.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Area
            Form_base.Chart_time_z.Series(i).Color = Color.LightCoral

            Form_base.Chart_time_x.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Area
            Form_base.Chart_time_x.Series(i).Color = Color.LightCoral

            Form_base.Chart_time_y.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Area
            Form_base.Chart_time_y.Series(i).Color = Color.LightCoral
        Next

        Form_base.Chart_time_z.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

        Form_base.Chart_time_z.Series(0).Color = Color.Black

        Form_base.Chart_time_x.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

        Form_base.Chart_time_x.Series(0).Color = Color.Black


        Form_base.Chart_time_y.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

        Form_base.Chart_time_y.Series(0).Color = Color.Black

        Form_base.Chart_time_z.ChartAreas(0).AxisY.LabelStyle.ForeColor = Color.Black
        Form_base.Chart_time_z.ChartAreas(0).AxisY.MajorTickMark.LineColor = Color.White

        Form_base.Chart_time_z.ChartAreas(0).AxisY.Maximum = 10000
        Form_base.Chart_time_z.ChartAreas(0).AxisY.Minimum = -10000

        Form_base.Chart_time_x.ChartAreas(0).AxisY.LabelStyle.ForeColor = Color.Black
        Form_base.Chart_time_x.ChartAreas(0).AxisY.MajorTickMark.LineColor = Color.White

        Form_base.Chart_time_x.ChartAreas(0).AxisY.Maximum = 10000
        Form_base.Chart_time_x.ChartAreas(0).AxisY.Minimum = -10000

        Form_base.Chart_time_y.ChartAreas(0).AxisY.LabelStyle.ForeColor = Color.Black
        Form_base.Chart_time_y.ChartAreas(0).AxisY.MajorTickMark.LineColor = Color.White

        Form_base.Chart_time_y.ChartAreas(0).AxisY.Maximum = 10000
        Form_base.Chart_time_y.ChartAreas(0).AxisY.Minimum = -10000
        '###################################################

        Form_base.Chart_time_z.ChartAreas(0).AxisX.Maximum = N_samples
        Form_base.Chart_time_x.ChartAreas(0).AxisX.Maximum = N_samples
        Form_base.Chart_time_y.ChartAreas(0).AxisX.Maximum = N_samples
        Form_base.Chart_time_z.ChartAreas(0).AxisX.ScaleView.Zoomable = False
        Form_base.Chart_time_x.ChartAreas(0).AxisX.ScaleView.Zoomable = False
        Form_base.Chart_time_y.ChartAreas(0).AxisX.ScaleView.Zoomable = False

    End Sub
    '*********************************************************
    Public Sub setta_grafici_HVSR()

        ' Adds a series named 0 to each spectrum chart; the Chart control rejects a second series
        ' with the same name, and the empty Catch absorbs that when the charts were set up before.
        ' An exception on one Add skips the Adds after it.
        Try
            Form_Spettro.Chart_x.Series.Add(New Series(0)) 'nomeserie
            Form_Spettro.Chart_y.Series.Add(New Series(0)) 'nomeserie
            Form_Spettro.Chart_z.Series.Add(New Series(0)) 'nomeserie
            Form_Spettro.Chart_HVSR.Series.Add(New Series(0)) 'nomeserie

        Catch


        End Try




        Form_Spettro.Chart_x.ChartAreas(0).AxisX.LabelStyle.Enabled = True
        ' Frequency axes are logarithmic and accept only positive X values, so evaluate_HVSR plots
        ' from bin 1 and never the zero-frequency bin.
        Form_Spettro.Chart_x.ChartAreas(0).AxisX.IsLogarithmic = True
        Form_Spettro.Chart_x.ChartAreas(0).AxisX.LogarithmBase = 10
        Form_Spettro.Chart_x.ChartAreas(0).AxisX.MajorGrid.Enabled = True
        Form_Spettro.Chart_x.ChartAreas(0).AxisX.MinorGrid.Enabled = True
        Form_Spettro.Chart_x.ChartAreas(0).AxisX.MinorGrid.LineColor = Color.LightGray
        Form_Spettro.Chart_x.ChartAreas(0).AxisX.MinorGrid.Interval = 1
        Form_Spettro.Chart_x.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
        Form_Spettro.Chart_x.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray

        'massimo e minimo da settare  dinamicamente a seconda dati

        Form_Spettro.Chart_x.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

        ' Y 0..100 matches auto_gain in evaluate_HVSR, which scales every curve to this maximum.
        Form_Spettro.Chart_x.ChartAreas(0).AxisY.Maximum = 100
        Form_Spettro.Chart_x.ChartAreas(0).AxisY.Minimum = 0
        ' Fs / 4 is the highest frequency evaluate_HVSR draws, (W/4) * Fs / W; Fs 500 gives 125
        ' Hz.
        Form_Spettro.Chart_x.ChartAreas(0).AxisX.Maximum = Fs / 4
        'impostato in base al fatto che minimo N_samples = 256 
        Form_Spettro.Chart_x.ChartAreas(0).AxisX.Minimum = 1 / 100
        Form_Spettro.Chart_x.ChartAreas(0).CursorX.IsUserEnabled = True
        Form_Spettro.Chart_x.ChartAreas(0).CursorX.Interval = 0.001
        Form_Spettro.Chart_x.Series(0).Color = Color.Red
        ' A first point at x 0.001, left of the 0.01 axis minimum, seeds the series before real
        ' data arrive.
        Form_Spettro.Chart_x.Series(0).Points.AddXY(0.001, 1)

        '---------------------------------------------------------------------------------

        Form_Spettro.Chart_y.ChartAreas(0).AxisX.LabelStyle.Enabled = True
        Form_Spettro.Chart_y.ChartAreas(0).AxisX.IsLogarithmic = True
        Form_Spettro.Chart_y.ChartAreas(0).AxisX.LogarithmBase = 10
        Form_Spettro.Chart_y.ChartAreas(0).AxisX.MajorGrid.Enabled = True
        Form_Spettro.Chart_y.ChartAreas(0).AxisX.MinorGrid.Enabled = True
        Form_Spettro.Chart_y.ChartAreas(0).AxisX.MinorGrid.LineColor = Color.LightGray
        Form_Spettro.Chart_y.ChartAreas(0).AxisX.MinorGrid.Interval = 1
        Form_Spettro.Chart_y.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
        Form_Spettro.Chart_y.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray


        Form_Spettro.Chart_y.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

        Form_Spettro.Chart_y.ChartAreas(0).AxisY.Maximum = 100
        Form_Spettro.Chart_y.ChartAreas(0).AxisY.Minimum = 0

        Form_Spettro.Chart_y.ChartAreas(0).AxisX.Maximum = Fs / 4
        Form_Spettro.Chart_y.ChartAreas(0).AxisX.Minimum = 1 / 100
        Form_Spettro.Chart_y.ChartAreas(0).CursorX.IsUserEnabled = True
        Form_Spettro.Chart_y.ChartAreas(0).CursorX.Interval = 0.001


        Form_Spettro.Chart_y.Series(0).Color = Color.Blue
        Form_Spettro.Chart_y.Series(0).Points.AddXY(0.001, 1)
        '---------------------------------------------------------------------------------------

        Form_Spettro.Chart_z.ChartAreas(0).AxisX.LabelStyle.Enabled = True
        Form_Spettro.Chart_z.ChartAreas(0).AxisX.IsLogarithmic = True
        Form_Spettro.Chart_z.ChartAreas(0).AxisX.LogarithmBase = 10
        Form_Spettro.Chart_z.ChartAreas(0).AxisX.MajorGrid.Enabled = True
        Form_Spettro.Chart_z.ChartAreas(0).AxisX.MinorGrid.Enabled = True
        Form_Spettro.Chart_z.ChartAreas(0).AxisX.MinorGrid.LineColor = Color.LightGray
        Form_Spettro.Chart_z.ChartAreas(0).AxisX.MinorGrid.Interval = 1
        Form_Spettro.Chart_z.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
        Form_Spettro.Chart_z.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray

        'massimo e minimo da settare  dinamicamente a seconda dati

        Form_Spettro.Chart_z.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

        Form_Spettro.Chart_z.ChartAreas(0).AxisY.Maximum = 100
        Form_Spettro.Chart_z.ChartAreas(0).AxisY.Minimum = 0

        Form_Spettro.Chart_z.ChartAreas(0).AxisX.Maximum = Fs / 4

        'impostato in base al fatto che minimo N_samples = 256 
        Form_Spettro.Chart_z.ChartAreas(0).AxisX.Minimum = 1 / 100
        Form_Spettro.Chart_z.ChartAreas(0).CursorX.IsUserEnabled = True
        Form_Spettro.Chart_z.ChartAreas(0).CursorX.Interval = 0.001

        Form_Spettro.Chart_z.Series(0).Color = Color.Green
        Form_Spettro.Chart_z.Series(0).Points.AddXY(0.001, 1)


        '########################################################################################

        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.LabelStyle.Enabled = True
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.IsLogarithmic = True
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.LogarithmBase = 10
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.MajorGrid.Enabled = True
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.MinorGrid.Enabled = True
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.MinorGrid.LineColor = Color.LightGray
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.MinorGrid.Interval = 1
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray

        'massimo e minimo da settare  dinamicamente a seconda dati

        Form_Spettro.Chart_HVSR.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

        Form_Spettro.Chart_HVSR.Series(0).BorderWidth = 2
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisY.Maximum = 100
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisY.Minimum = 0

        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.Maximum = Fs / 4

        'impostato in base al fatto che minimo N_samples = 256 
        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisX.Minimum = 1 / 100
        Form_Spettro.Chart_HVSR.ChartAreas(0).CursorX.IsUserEnabled = True
        ' Only the H/V chart also lets the user drag a selection range along X.
        Form_Spettro.Chart_HVSR.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
        Form_Spettro.Chart_HVSR.ChartAreas(0).CursorX.Interval = 0.001
        Form_Spettro.Chart_HVSR.Series(0).Color = Color.Black


        Form_Spettro.Chart_HVSR.ChartAreas(0).AxisY.LabelStyle.Format = "#.#"
        Form_Spettro.Chart_HVSR.Series(0).Points.AddXY(0.001, 1)

    End Sub
    '**********************************************************************************************************
    Public Sub filtra_segnale_tempo()
        ' Builds Table_f from Table according to the three filter flags. No flag copies Table
        ' unchanged for indexes 0 to N_samples; one flag filters once with its coefficient set;
        ' high-pass plus one band filters twice, the second pass reading the first pass's output.
        ' Any other combination, such as both bands, matches no branch and leaves Table_f as the
        ' zeroed array from the ReDim.
        ReDim Table_f(3, N_samples)
        Dim i As Long
        If HP_filtro_abilitato = False And LP_filtro_10Hz = False And LP_filtro_50Hz = False Then

            For i = 0 To N_samples

                Table_f(0, i) = Table(0, i)
                Table_f(1, i) = Table(1, i)
                Table_f(2, i) = Table(2, i)

            Next

        ElseIf HP_filtro_abilitato = True And LP_filtro_10Hz = False And LP_filtro_50Hz = False Then

            coeff_H_1_500()
            operazione_filtraggio(Table)

        ElseIf HP_filtro_abilitato = False And LP_filtro_10Hz = True And LP_filtro_50Hz = False Then

            coeffF10Hz_500()
            operazione_filtraggio(Table)
        ElseIf HP_filtro_abilitato = False And LP_filtro_10Hz = False And LP_filtro_50Hz = True Then

            coeffF50Hz_500()
            operazione_filtraggio(Table)

        ElseIf HP_filtro_abilitato = True And LP_filtro_10Hz = True And LP_filtro_50Hz = False Then

            ' The loader must run before each pass, as operazione_filtraggio reads the shared
            ' Acoeff and Bcoeff.
            coeff_H_1_500()
            operazione_filtraggio(Table)  'filtra con PH

            coeffF10Hz_500()
            ' Passing Table_f works because operazione_filtraggio's parameter keeps the high-pass
            ' array while its ReDim gives Table_f a new array to fill.
            operazione_filtraggio(Table_f)  'filtra con la banda 10

        ElseIf HP_filtro_abilitato = True And LP_filtro_10Hz = False And LP_filtro_50Hz = True Then

            coeff_H_1_500()
            operazione_filtraggio(Table)  'filtra con PH

            coeffF50Hz_500()
            operazione_filtraggio(Table_f)  'filtra con la banda 50 

        End If


    End Sub
    '**********************************************************************************************************
    Public Sub evaluate_HVSR()
        ' Computes the H/V spectral ratio. For each of the N_sub_pezzi windows, the x, y and z
        ' amplitude spectra come from spettro_comp_xyz and are summed per axis, and the window's
        ' ratio sqrt((X^2 + Y^2) / 2) / Z is smoothed and kept in HV_settori. Afterwards the axis
        ' sums and the H/V rows are averaged over the windows, scaled by auto_gain and drawn
        ' against frequency i * Fs / W, W being larghezza_settori_spettro.
        Dim i As Long
        Dim j As Long

        ' N_samples 0 means no recording is loaded.
        If N_samples = 0 Then

            MsgBox("No File !")

            Exit Sub
        End If
        '##########################################
        Form_Spettro.Show()
        Form_base.GroupBox_settori.Visible = True
        Call setta_grafici_HVSR()
        Form_Spettro.Label_messaggio.Visible = True
        ' DoEvents lets the message label and charts appear before the long computation occupies
        ' the UI thread.
        Application.DoEvents()
        Form_Spettro.Chart_centrale.Visible = False

        Form_Spettro.Chart_x.Visible = True
        Form_Spettro.Chart_y.Visible = True
        Form_Spettro.Chart_z.Visible = True
        Form_Spettro.Chart_HVSR.Visible = True
        Form_Spettro.Chart_centrale.ChartAreas(0).AxisX.Maximum = Fs / 2

        Dim ampiezza_x(larghezza_settori_spettro), ampiezza_y(larghezza_settori_spettro), ampiezza_z(larghezza_settori_spettro) As Single
        Dim Re_tot_x(larghezza_settori_spettro), Re_tot_y(larghezza_settori_spettro), Re_tot_z(larghezza_settori_spettro) As Single
        ' HV_settori holds rows 0 to 220, so N_sub_pezzi must not exceed 221.
        Dim HV_settori(220, larghezza_settori_spettro) As Single
        Dim re_tot_HVSR(larghezza_settori_spettro) As Single
        Dim vettore(larghezza_settori_spettro), HV_settore(larghezza_settori_spettro) As Single
        '##########################################
        For j = 0 To N_sub_pezzi - 1


            ' Window j of the x axis is copied out; W must be a power of two for the FFT.
            For i = 0 To larghezza_settori_spettro - 1

                vettore(i) = settori_per_spettro_x(j, i)
            Next

            ' spettro_comp_xyz overwrites the module arrays Re and Im on every call. Each axis's
            ' magnitudes must therefore be copied out (ampiezza_x, ampiezza_y, ampiezza_z) before
            ' the next axis is transformed.
            Call spettro_comp_xyz(vettore, larghezza_settori_spettro)

            ' Only the first W/4 bins are kept: with Fs 500 and W 4096 that is 1024 bins from 0 to
            ' about 125 Hz, spaced about 0.12 Hz apart.
            For i = 0 To larghezza_settori_spettro / 4 - 1

                ampiezza_x(i) = Math.Sqrt((Re(i) ^ 2 + Im(i) ^ 2))
            Next


            For i = 0 To larghezza_settori_spettro / 4 - 1

                ' Re_tot_x sums magnitudes over windows; it is divided by N_sub_pezzi after the
                ' loop.
                Re_tot_x(i) = Re_tot_x(i) + ampiezza_x(i)

            Next

            For i = 0 To larghezza_settori_spettro - 1

                vettore(i) = settori_per_spettro_y(j, i)
            Next
            Call spettro_comp_xyz(vettore, larghezza_settori_spettro)


            For i = 0 To larghezza_settori_spettro / 4 - 1
                ampiezza_y(i) = Math.Sqrt((Re(i) ^ 2 + Im(i) ^ 2))
            Next


            For i = 0 To larghezza_settori_spettro / 4 - 1

                Re_tot_y(i) = Re_tot_y(i) + ampiezza_y(i)
            Next


            For i = 0 To larghezza_settori_spettro - 1

                vettore(i) = settori_per_spettro_z(j, i)
            Next
            Call spettro_comp_xyz(vettore, larghezza_settori_spettro)


            For i = 0 To larghezza_settori_spettro / 4 - 1

                ampiezza_z(i) = Math.Sqrt((Re(i) ^ 2 + Im(i) ^ 2))
            Next
            For i = 0 To larghezza_settori_spettro / 4 - 1

                Re_tot_z(i) = Re_tot_z(i) + ampiezza_z(i)

            Next

            ' here perform smoothing

            For i = 0 To larghezza_settori_spettro / 4 - 1

                ' Horizontal amplitude is the quadratic mean of the two horizontal axes: X 3 and Y
                ' 4 give sqrt(12.5) = 3.54.
                vettore(i) = Math.Sqrt(((ampiezza_x(i) ^ 2 + ampiezza_y(i) ^ 2)) / 2)

            Next

            For i = 0 To larghezza_settori_spettro / 4 - 1

                ' With Z 2 the value above becomes 1.77. A zero Z gives Infinity or NaN in Single
                ' arithmetic, with no exception.
                vettore(i) = vettore(i) / ampiezza_z(i)

            Next


            ' Each window's ratio is smoothed before it is averaged, whereas the axis spectra are
            ' averaged first and smoothed afterwards.
            HV_settore = smoothing(larghezza_settori_spettro / 4, vettore)

            For i = 0 To larghezza_settori_spettro / 4 - 1

                HV_settori(j, i) = HV_settore(i)

            Next


        Next j
        '##########################################################
        For i = 0 To larghezza_settori_spettro / 4 - 1

            Re_tot_x(i) = Re_tot_x(i) / N_sub_pezzi

        Next

        ' Smoothed average x spectrum, scaled so its largest value reaches the chart's Y maximum.
        vettore = smoothing(larghezza_settori_spettro / 4, Re_tot_x)

        graph_ampl = auto_gain(vettore, Form_Spettro.Chart_x.ChartAreas(0).AxisY.Maximum, larghezza_settori_spettro / 4)

        ' Plotting starts at bin 1 so no X value is 0 on the logarithmic axis; bin i is drawn at i
        ' * Fs / W.
        For i = 1 To larghezza_settori_spettro / 4

            Form_Spettro.Chart_x.Series(0).Points.AddXY(
                                (i * (Fs) / larghezza_settori_spettro),
                                                                    (graph_ampl * vettore(i)))
        Next
        '##########################################################
        For i = 0 To larghezza_settori_spettro / 4 - 1

            Re_tot_y(i) = Re_tot_y(i) / N_sub_pezzi

        Next

        'call smoothening
        vettore = smoothing(larghezza_settori_spettro / 4, Re_tot_y)
        ' All four charts get the Y maximum of 100 in setta_grafici_HVSR, so reading Chart_x's
        ' maximum gives the same target here.
        graph_ampl = auto_gain(vettore, Form_Spettro.Chart_x.ChartAreas(0).AxisY.Maximum, larghezza_settori_spettro / 4)

        For i = 1 To larghezza_settori_spettro / 4

            Form_Spettro.Chart_y.Series(0).Points.AddXY(
                     (i * (Fs) / larghezza_settori_spettro),
                                                  (graph_ampl * vettore(i)))
        Next
        '###################################################################
        For i = 0 To larghezza_settori_spettro / 4 - 1

            Re_tot_z(i) = Re_tot_z(i) / N_sub_pezzi

        Next
        vettore = smoothing(larghezza_settori_spettro / 4, Re_tot_z)
        graph_ampl = auto_gain(vettore, Form_Spettro.Chart_x.ChartAreas(0).AxisY.Maximum, larghezza_settori_spettro / 4)

        For i = 1 To larghezza_settori_spettro / 4

            Form_Spettro.Chart_z.Series(0).Points.AddXY(
         (i * (Fs) / larghezza_settori_spettro),
                                                   (graph_ampl * vettore(i)))

        Next
        '############################################################
        ' calcola la media di tutti gli spettri H/V e li disegna  

        For j = 0 To N_sub_pezzi - 1
            ' Sums every window's smoothed ratio per bin; the loop below divides by N_sub_pezzi.
            For i = 0 To larghezza_settori_spettro / 4

                re_tot_HVSR(i) = re_tot_HVSR(i) + HV_settori(j, i)

            Next

        Next



        For i = 0 To larghezza_settori_spettro / 4 - 1
            re_tot_HVSR(i) = re_tot_HVSR(i) / N_sub_pezzi


        Next
        ' The H/V curve is drawn rescaled, not as raw ratios: a peak ratio of 4 gets graph_ampl 25
        ' and is drawn at 100.
        graph_ampl = auto_gain(re_tot_HVSR, Form_Spettro.Chart_x.ChartAreas(0).AxisY.Maximum, larghezza_settori_spettro / 4)

        For i = 1 To larghezza_settori_spettro / 4

            Form_Spettro.Chart_HVSR.Series(0).Points.AddXY(
                            (i * (Fs) / larghezza_settori_spettro),
                                                            (graph_ampl * re_tot_HVSR(i)))
        Next
        '###############################
        Form_Spettro.Label_messaggio.Visible = False
        Form_base.GroupBox_settori.Visible = False

        Application.DoEvents()
        ' The spectrum form's two buttons are enabled again once drawing is done.
        Form_Spettro.Button_evaluate.Enabled = True
        Form_Spettro.Button_HVSR.Enabled = True
    End Sub

    '******************************************************
    Public Sub operazione_filtraggio(ByVal a(,) As Single)
        ' Filters rows 0, 1 and 2 of a one at a time through filter with the current Acoeff and
        ' Bcoeff, storing the results in a newly allocated Table_f. Samples go into 1-based
        ' Vettore, whose element 0 is never written and stays 0, the zero history filter starts
        ' from. Index 0 of each row and all of row 3 in Table_f stay 0.
        ReDim Table_f(3, N_samples)
        Dim Vettore(N_samples), vettore_out(N_samples) As Single

        For i As Long = 1 To N_samples
            Vettore(i) = a(0, i)
        Next
        vettore_out = filter(N_samples, Vettore)
        For i As Long = 1 To N_samples
            Table_f(0, i) = vettore_out(i)
        Next
        For i As Long = 1 To N_samples
            Vettore(i) = a(1, i)
        Next
        vettore_out = filter(N_samples, Vettore)
        For i As Long = 1 To N_samples
            Table_f(1, i) = vettore_out(i)
        Next
        For i As Long = 1 To N_samples
            Vettore(i) = a(2, i)
        Next
        vettore_out = filter(N_samples, Vettore)
        For i As Long = 1 To N_samples
            Table_f(2, i) = vettore_out(i)
        Next

    End Sub
End Module
