' STAND-IN for the three-axis seismic instrument, which these machines lack: a small console program
' that answers the instrument's serial protocol (README) on a pseudo-terminal that avvia.sh makes.
'   " "  the battery reading (0 to 1023) computed from the battery voltage setting
'   "0"  the detector level computed from the amplitude of the signal being sent
'   "A"  samples at the Fs in the frame's parameter and sends, in real time, one block a second
'        (Fs samples of 6 bytes: X, Y, Z signed 16-bit, high byte first) until "S"
' The signal is computed, not replayed: a sensor offset and ambient noise on all three axes and, on
' the horizontal axes X and Y, a resonance at f0, so that the HVSR of a recording peaks there.
' Use: mono Strumento.exe PORT [vbatt=VOLTS] [f0=HZ]   (defaults 3.7 V and 2 Hz)
Imports System.Globalization
Imports System.IO.Ports
Imports System.Threading

Module Strumento
    ' the battery voltage is read by a 10-bit converter with a 5 V reference
    Private Const V_riferimento As Double = 5
    Private Const rumore_ambiente As Double = 400
    Private Const ampiezza_risonanza As Double = 1500
    ' -3 dB width of the resonance, Hz
    Private Const banda_risonanza As Double = 0.4
    ' offset of each axis's sensor, in counts
    Private ReadOnly offset() As Double = {600, -400, 900}

    Private porta As SerialPort
    Private tensione_batteria As Double = 3.7
    Private f0 As Double = 2
    Private campionamento As Thread
    Private attivo As Boolean
    Private livello As Integer
    Private ReadOnly caso As New Random()

    Sub Main(ByVal args As String())
        For Each argomento As String In args.Skip(1)
            Dim parti() As String = argomento.Split("="c)
            Dim valore As Double = Double.Parse(parti(1), CultureInfo.InvariantCulture)
            If parti(0) = "vbatt" Then tensione_batteria = valore
            If parti(0) = "f0" Then f0 = valore
        Next
        porta = New SerialPort(args(0), 115200)
        porta.Open()
        Console.WriteLine("Instrument stand-in on " & args(0))

        Dim frame(31) As Byte
        Do
            Dim letti As Integer = 0
            Do While letti < 32
                letti += porta.Read(frame, letti, 32 - letti)
            Loop
            Dim parametro As Integer = frame(0) * 256 + frame(1)
            Select Case ChrW(frame(31))
                Case " "c
                    Dim lettura As Integer = Math.Max(0, Math.Min(1023, CInt(tensione_batteria / V_riferimento * 1023)))
                    invia(New Byte() {lettura \ 256, lettura Mod 256})
                Case "0"c
                    invia(New Byte() {livello})
                Case "A"c
                    ferma()
                    attivo = True
                    campionamento = New Thread(Sub() campiona(parametro))
                    campionamento.Start()
                Case "S"c
                    ferma()
            End Select
        Loop
    End Sub

    Private Sub invia(ByVal dati() As Byte)
        SyncLock porta
            porta.Write(dati, 0, dati.Length)
        End SyncLock
    End Sub

    Private Sub ferma()
        attivo = False
        If campionamento IsNot Nothing Then campionamento.Join()
    End Sub

    ' a normal random number (Box-Muller)
    Private Function gauss() As Double
        Return Math.Sqrt(-2 * Math.Log(1 - caso.NextDouble())) * Math.Cos(2 * Math.PI * caso.NextDouble())
    End Function

    Private Sub campiona(ByVal fs As Integer)
        ' X and Y: a two-pole resonator at f0 driven by noise, scaled to ampiezza_risonanza RMS
        Dim r As Double = Math.Exp(-Math.PI * banda_risonanza / fs)
        Dim a1 As Double = 2 * r * Math.Cos(2 * Math.PI * f0 / fs), a2 As Double = -r * r
        Dim scala As Double = ampiezza_risonanza / Math.Sqrt((1 - a2) / ((1 + a2) * ((1 - a2) ^ 2 - a1 ^ 2)))
        Dim rx1, rx2, ry1, ry2 As Double
        Dim blocco(6 * fs - 1) As Byte
        Dim orologio As Stopwatch = Stopwatch.StartNew()
        Dim n_blocco As Integer = 0

        Do While attivo
            Dim potenza As Double = 0
            For i As Integer = 0 To fs - 1
                Dim rx As Double = a1 * rx1 + a2 * rx2 + gauss()
                rx2 = rx1 : rx1 = rx
                Dim ry As Double = a1 * ry1 + a2 * ry2 + gauss()
                ry2 = ry1 : ry1 = ry
                Dim assi() As Double = {offset(0) + scala * rx + rumore_ambiente * gauss(), offset(1) + scala * ry + rumore_ambiente * gauss(), offset(2) + rumore_ambiente * gauss()}
                For k As Integer = 0 To 2
                    Dim campione As Integer = CInt(Math.Max(-32768, Math.Min(32767, assi(k))))
                    potenza += CDbl(campione) * campione
                    blocco(6 * i + 2 * k) = (campione And &HFFFF) \ 256
                    blocco(6 * i + 2 * k + 1) = campione And &HFF
                Next
            Next
            livello = Math.Min(255, CInt(Math.Sqrt(potenza / (3 * fs)) / 16))
            n_blocco += 1
            Do While attivo AndAlso orologio.ElapsedMilliseconds < n_blocco * 1000
                Thread.Sleep(5)
            Loop
            If attivo Then invia(blocco)
        Loop
    End Sub
End Module
