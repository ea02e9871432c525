''' <summary>
''' Shared state of the program (the recording, the spectra, the filters, the HVSR settings) and the
''' serial reading of the instrument on Form_base.SerialPort1. Every command is a 32-byte frame: the
''' command character in byte 31, a 16-bit parameter in bytes 0 (high) and 1 (low), the rest 0.
''' </summary>
Module Globali
    '*****************************************************
    ' registrazione: Table(asse, campione), asse 0 = X, 1 = Y, 2 = Z
    '*****************************************************
    Public Table(,) As Single
    Public Table_f(,) As Single
    Public N_samples As Long
    Public N_camp As Long
    Public Fs As Integer = 500
    Public ore, minuti, secondi As Integer
    Public NO_DC As Boolean
    Public mediax, mediay, mediaz As Double

    ' acquisizione: durata_running blocchi di un secondo, buffer_ricezione_continua = 6 x Fs byte ciascuno
    Public durata_running As Integer
    Public buffer_ricezione_continua As Integer
    Public dati_x(), dati_y(), dati_z() As Single
    Public ALT As Boolean
    ' ms che ricN attende un blocco
    Public Timeout As Single = 3000

    ' grafici
    Public gain As Integer
    Public graph_ampl As Single
    Public incr_graph_temp As Integer = 1

    ' spettri
    Public Re(), Im(), X_s() As Single
    Public Nb As Long
    Public inverse_FFT As Boolean
    Public N_spettro As Integer
    Public traccia_spettro As Integer

    '*****************************************************
    ' filtri: Acoeff i termini d'ingresso, Bcoeff quelli di retroazione (Bcoeff(0) = 1, non letto)
    '*****************************************************
    Public Acoeff(10), Bcoeff(10) As Single
    Public y() As Single
    Public x(0) As Double
    Public FIRCoef(99) As Double
    Public no_filter As Boolean
    Public LP_filtro_10Hz As Boolean = True
    Public LP_filtro_50Hz As Boolean
    Public HP_filtro_abilitato As Boolean = True
    ' Butterworth 3 poli, Fs = 500: passa basso 10 Hz e 50 Hz, passa alto 1 Hz
    Public ACoeff_10_500() As Single = {0.000219606212, 0.000658818637, 0.000658818637, 0.000219606212, 0, 0, 0, 0}
    Public BCoeff_10_500() As Single = {1, -2.7488358, 2.52823114, -0.777638555, 0, 0, 0, 0}
    Public ACoeff_50_500() As Single = {0.0180989336, 0.054296799, 0.054296799, 0.0180989336, 0, 0, 0, 0}
    Public BCoeff_50_500() As Single = {1, -1.76004183, 1.18289328, -0.27805993, 0, 0, 0, 0}
    Public Acoeff_H_1_500() As Single = {0.987512171, -2.96253657, 2.96253657, -0.987512171, 0, 0, 0, 0}
    Public Bcoeff_H_1_500() As Single = {1, -2.97486734, 2.95004964, -0.975180268, 0, 0, 0, 0}

    '*****************************************************
    ' HVSR
    '*****************************************************
    ' campioni di una finestra (potenza di due per la FFT)
    Public larghezza_settori_spettro As Integer = 65536
    Public settori_per_spettro_x(,), settori_per_spettro_y(,), settori_per_spettro_z(,) As Single
    Public N_sub_pezzi As Integer
    Public Triang_band_cost As Boolean = True
    Public smoothing_Triangolo_B As Integer = 100
    Public smoothing_fattore_prop_triang As Single = 0.4
    ' settori con transitori che l'utente puo' segnare (serie 1 a max_N_settori dei grafici nel tempo)
    Public Const max_N_settori As Integer = 10
    Public abil_sel_settori As Boolean
    Public N_settore As Integer
    Public inizio_settore(max_N_settori), fine_settore(max_N_settori) As Double
    Private inizio_in_corso As Double = Double.NaN

    '*****************************************************
    ' invia un comando allo strumento
    '*****************************************************
    Public Sub invia_comando(ByVal comando As Char, ByVal parametro As Integer)
        Dim out(31) As Byte
        out(31) = AscW(comando)
        out(0) = parametro \ 256
        out(1) = parametro Mod 256
        Form_base.SerialPort1.Write(out, 0, 32)
    End Sub

    '*****************************************************
    ' attende n byte per Timeout ms e li restituisce come un numero, byte alto per primo; -1 se non arrivano
    '*****************************************************
    Public Function Read_Nbytes(ByVal Timeout As Single, ByVal n As Integer) As Integer
        Dim inizio As Integer = Environment.TickCount
        Dim valore As Integer

        Do While Form_base.SerialPort1.BytesToRead < n
            If Environment.TickCount - inizio > Timeout Then Return -1
            Threading.Thread.Sleep(10)
        Loop
        For i As Integer = 1 To n
            valore = valore * 256 + Form_base.SerialPort1.ReadByte()
        Next
        Return valore
    End Function

    '*****************************************************
    ' riceve un blocco di buffer_ricezione_continua byte: campioni di 6 byte, X, Y, Z a 16 bit con segno
    ' 1 = blocco in dati_x, dati_y, dati_z; 0 = nessun blocco entro Timeout ms; 2 = ALT, inviato "S"
    '*****************************************************
    Public Function ricN(ByRef ALT As Boolean, ByVal Timeout As Single) As Integer
        Dim blocco(buffer_ricezione_continua - 1) As Byte
        Dim letti, i As Integer
        Dim inizio As Integer = Environment.TickCount

        Do While letti < buffer_ricezione_continua
            If ALT Then
                invia_comando("S"c, 0)
                Return 2
            End If
            If Environment.TickCount - inizio > Timeout Then Return 0
            If Form_base.SerialPort1.BytesToRead > 0 Then
                letti += Form_base.SerialPort1.Read(blocco, letti, Math.Min(Form_base.SerialPort1.BytesToRead, buffer_ricezione_continua - letti))
            Else
                update_progr_bar(letti)
            End If
        Loop
        For i = 0 To buffer_ricezione_continua \ 6 - 1
            dati_x(i) = campione(blocco, 6 * i)
            dati_y(i) = campione(blocco, 6 * i + 2)
            dati_z(i) = campione(blocco, 6 * i + 4)
        Next
        Return 1
    End Function

    Private Function campione(ByVal blocco() As Byte, ByVal k As Integer) As Integer
        Dim valore As Integer = blocco(k) * 256 + blocco(k + 1)
        If valore > 32767 Then valore -= 65536
        Return valore
    End Function

    '*****************************************************
    ' apre un file saf scritto da salva_file: SAMP_FREQ in Fs, le righe dopo "####----" (colonne V, N,
    ' E = righe 2, 1, 0 di Table) in Table, nella cultura in cui salva_file scrive; poi i grafici nel
    ' tempo come in mostra_cond. Un file che non e' saf lascia la registrazione com'era.
    '*****************************************************
    Public Function apri_file(ByVal file As String) As Boolean
        Dim righe() As String
        Dim tabella(,) As Single
        Dim frequenza, k As Integer

        If file = "" Then
            MsgBox("No file chosen: the recording is unchanged")
            Return False
        End If
        Try
            righe = IO.File.ReadAllLines(file)
            If Not righe(0).StartsWith("SESAME ASCII data format") Then Throw New FormatException()
            frequenza = Array.Find(righe, Function(r) r.StartsWith("SAMP_FREQ")).Split("="c)(1)
            righe = righe.Skip(Array.FindIndex(righe, Function(r) r.StartsWith("####")) + 1).Where(Function(r) r.Trim() <> "").ToArray()
            If righe.Length = 0 Then Throw New FormatException()
            ReDim tabella(3, righe.Length - 1)
            For k = 0 To righe.Length - 1
                Dim colonne() As String = righe(k).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                tabella(2, k) = colonne(0)
                tabella(1, k) = colonne(1)
                tabella(0, k) = colonne(2)
            Next
        Catch
            MsgBox(file & " is not a saf file: the recording is unchanged")
            Return False
        End Try

        Fs = frequenza
        Table = tabella
        N_samples = righe.Length - 1
        N_camp = N_samples
        setta_grafico_tempo()
        grafico_x(gain, N_samples, Table, 1)
        grafico_y(gain, N_samples, Table, 1)
        grafico_z(gain, N_samples, Table, 1)
        abil_menu()
        Return True
    End Function

    '*****************************************************
    ' segna un settore con transitori: il primo clic e' l'inizio, il successivo la fine; il settore
    ' finito riempie la serie N_settore dei tre grafici nel tempo
    '*****************************************************
    Public Sub segna_settore(ByVal posizione As Double)
        If N_settore >= max_N_settori Then Exit Sub
        If Double.IsNaN(inizio_in_corso) Then
            inizio_in_corso = posizione
            Exit Sub
        End If
        N_settore = N_settore + 1
        inizio_settore(N_settore) = inizio_in_corso
        fine_settore(N_settore) = posizione
        inizio_in_corso = Double.NaN
        For Each grafico In {Form_base.Chart_time_x, Form_base.Chart_time_y, Form_base.Chart_time_z}
            With grafico.ChartAreas(0).AxisY
                grafico.Series(N_settore).Points.AddXY(inizio_settore(N_settore), .Maximum)
                grafico.Series(N_settore).Points.AddXY(fine_settore(N_settore), .Maximum)
                grafico.Series(N_settore).Points.AddXY(fine_settore(N_settore), .Minimum)
                grafico.Series(N_settore).Points.AddXY(inizio_settore(N_settore), .Minimum)
            End With
        Next
    End Sub

    '*****************************************************
    ' taglia Table_f (campioni 1 a N_samples) in finestre consecutive di larghezza_settori_spettro
    ' campioni, lascia fuori quelle che toccano un settore segnato e mette le altre (al piu' 221) in
    ' settori_per_spettro_x, _y, _z; restituisce il loro numero, N_sub_pezzi
    '*****************************************************
    Public Function dividi_in_finestre() As Integer
        Dim larghezza As Long = larghezza_settori_spettro
        Dim finestre As Long = Math.Min(N_samples \ larghezza, 221)
        Dim w, i, primo As Long
        Dim k As Integer
        Dim libera As Boolean

        ReDim settori_per_spettro_x(Math.Max(finestre - 1, 0), larghezza - 1)
        ReDim settori_per_spettro_y(Math.Max(finestre - 1, 0), larghezza - 1)
        ReDim settori_per_spettro_z(Math.Max(finestre - 1, 0), larghezza - 1)
        N_sub_pezzi = 0
        For w = 0 To N_samples \ larghezza - 1
            If N_sub_pezzi = finestre Then Exit For
            primo = 1 + w * larghezza
            libera = True
            For k = 1 To N_settore
                If Math.Min(inizio_settore(k), fine_settore(k)) <= primo + larghezza - 1 And Math.Max(inizio_settore(k), fine_settore(k)) >= primo Then libera = False
            Next
            If libera Then
                For i = 0 To larghezza - 1
                    settori_per_spettro_x(N_sub_pezzi, i) = Table_f(0, primo + i)
                    settori_per_spettro_y(N_sub_pezzi, i) = Table_f(1, primo + i)
                    settori_per_spettro_z(N_sub_pezzi, i) = Table_f(2, primo + i)
                Next
                N_sub_pezzi = N_sub_pezzi + 1
            End If
        Next
        Return N_sub_pezzi
    End Function
End Module
