' STAND-IN, not the real chart control. Under Mono the framework's
' System.Windows.Forms.DataVisualization throws NotImplementedException as soon as a ChartArea is
' added, and no package serves a working one for net48. This plain replacement keeps the namespace
' and only the members that the program's forms call, so the designer files compile unchanged; it
' draws each series as a line (Area filled down to 0) within the axis limits, X on a log scale when
' asked, the titles and the X cursor. 3D style, border skins and most label settings are kept and
' not drawn. On Windows the program references the framework's own assembly instead.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Column
        Line
        FastLine
        Spline
        Area
    End Enum

    Public Enum AxisEnabled
        Auto
        [True]
        [False]
    End Enum

    Public Enum BorderSkinStyle
        None
        Emboss
        FrameTitle1
    End Enum

    Public Class BorderSkin
        Public Property SkinStyle As BorderSkinStyle
        Public Property PageColor As Color
        Public Property BackColor As Color
    End Class

    ''' <summary>Base of the elements a chart holds by name; tells the chart to repaint.</summary>
    Public MustInherit Class ChartNamedElement
        Friend Chart As Chart
        Public Property Name As String = ""

        Friend Sub Changed()
            If Chart IsNot Nothing Then Chart.Changed()
        End Sub
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)
        Private ReadOnly _chart As Chart

        Friend Sub New(ByVal chart As Chart)
            _chart = chart
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            For Each elemento As T In Me
                If elemento.Name = item.Name Then
                    Throw New ArgumentException("A chart element with the name '" & item.Name & "' already exists.")
                End If
            Next
            item.Chart = _chart
            MyBase.InsertItem(index, item)
            _chart.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _chart.Changed()
        End Sub
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Property Text As String = ""
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8.0!)
    End Class

    ''' <summary>Grid lines and tick marks.</summary>
    Public Class Grid
        Public Property Enabled As Boolean
        Public Property LineColor As Color = Color.Black
        Public Property Interval As Double

        Friend Sub New(ByVal enabled As Boolean)
            Me.Enabled = enabled
        End Sub
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
        Public Property Format As String = ""
        Public Property Interval As Double
        Public Property ForeColor As Color = Color.Black
    End Class

    Public Class AxisScaleView
        Public Property Zoomable As Boolean = True
    End Class

    Public Class Axis
        Private ReadOnly _area As ChartArea
        Private _minimum As Double = Double.NaN
        Private _maximum As Double = Double.NaN
        Private _logarithmic As Boolean

        Friend Sub New(ByVal area As ChartArea)
            _area = area
        End Sub

        ''' <summary>NaN (the default) takes the limit from the points.</summary>
        Public Property Minimum As Double
            Get
                Return _minimum
            End Get
            Set(ByVal value As Double)
                _minimum = value
                _area.Changed()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return _maximum
            End Get
            Set(ByVal value As Double)
                _maximum = value
                _area.Changed()
            End Set
        End Property

        Public Property IsLogarithmic As Boolean
            Get
                Return _logarithmic
            End Get
            Set(ByVal value As Boolean)
                _logarithmic = value
                _area.Changed()
            End Set
        End Property

        Public Property LogarithmBase As Double = 10
        ''' <summary>Distance between labels; 0 chooses one.</summary>
        Public Property Interval As Double
        Public Property Title As String = ""
        Public Property Enabled As AxisEnabled
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid(True)
        Public ReadOnly Property MinorGrid As New Grid(False)
        Public ReadOnly Property MajorTickMark As New Grid(True)
        Public ReadOnly Property MinorTickMark As New Grid(False)
        Public ReadOnly Property ScaleView As New AxisScaleView

        ''' <summary>The value as drawn: its base-10 logarithm on a logarithmic axis.</summary>
        Friend Function Scala(ByVal valore As Double) As Double
            ' Always base 10: LogarithmBase is never read, whereas the real control uses it. Zero
            ' or negative values become minus infinity or NaN and those points are skipped,
            ' whereas the real chart throws an exception when a logarithmic axis meets values that
            ' are not positive.
            If _logarithmic Then Return Math.Log10(valore)
            Return valore
        End Function

        Friend Function Visibile() As Boolean
            Return Enabled <> AxisEnabled.False AndAlso LabelStyle.Enabled
        End Function
    End Class

    Public Class Cursor
        ''' <summary>X value of the last click, snapped to Interval; on a logarithmic axis its base-10 logarithm.</summary>
        Public Property Position As Double = Double.NaN
        Public Property Interval As Double = 1
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
        Public Property LineColor As Color = Color.Red
        Public Property LineWidth As Integer = 1
        Public Property SelectionColor As Color
    End Class

    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
        Public Property Inclination As Integer
        Public Property IsRightAngleAxes As Boolean
        Public Property LightStyle As Integer
        Public Property Perspective As Integer
        Public Property PointDepth As Integer
        Public Property PointGapDepth As Integer
        Public Property Rotation As Integer
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property CursorX As New Cursor
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle

        Public Sub New()
            AxisX = New Axis(Me)
            AxisY = New Axis(Me)
        End Sub
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly _series As Series

        Friend Sub New(ByVal series As Series)
            _series = series
        End Sub

        Public Function AddXY(ByVal xValue As Double, ByVal yValue As Double) As Integer
            Add(New DataPoint With {.XValue = xValue, .YValues = New Double() {yValue}})
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataPoint)
            MyBase.InsertItem(index, item)
            _series.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _series.Changed()
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private _color As Color = Color.Empty
        Private _chartType As SeriesChartType = SeriesChartType.Column

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(ByVal name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public ReadOnly Property Points As DataPointCollection
        Public Property ChartArea As String = ""
        Public Property BorderWidth As Integer = 1

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(ByVal value As Color)
                _color = value
                Changed()
            End Set
        End Property

        Public Property ChartType As SeriesChartType
            Get
                Return _chartType
            End Get
            Set(ByVal value As SeriesChartType)
                _chartType = value
                Changed()
            End Set
        End Property
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Titles As ChartNamedElementCollection(Of Title)
        Public ReadOnly Property BorderSkin As New BorderSkin
        Public Property BackSecondaryColor As Color
        Public Property BackImageTransparentColor As Color

        Private _daDisegnare As Boolean
        ' plot rectangle and axis limits (as drawn: log10 on a logarithmic axis) of the first area
        Private _area As Rectangle
        Private _x0, _x1, _y0, _y1 As Double

        Public Sub New()
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            Series = New ChartNamedElementCollection(Of Series)(Me)
            Titles = New ChartNamedElementCollection(Of Title)(Me)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Asks for one repaint, however many points or settings change before it comes.</summary>
        Friend Sub Changed()
            If _daDisegnare Then Return
            _daDisegnare = True
            Invalidate()
        End Sub

        Private Sub Misura()
            Dim a As ChartArea = ChartAreas(0)
            Dim alto As Integer = 4
            For Each t As Title In Titles
                alto += t.Font.Height
            Next
            Dim sinistra As Integer = If(a.AxisY.Visibile(), 56, 8)
            Dim basso As Integer = If(a.AxisX.Visibile(), 22, 8)
            _area = New Rectangle(sinistra, alto + 6, Math.Max(1, Width - sinistra - 12), Math.Max(1, Height - alto - 6 - basso))
            Limiti(a.AxisX, True, _x0, _x1)
            Limiti(a.AxisY, False, _y0, _y1)
        End Sub

        Private Sub Limiti(ByVal asse As Axis, ByVal suX As Boolean, ByRef da As Double, ByRef a As Double)
            Dim minimo As Double = Double.PositiveInfinity, massimo As Double = Double.NegativeInfinity
            If Double.IsNaN(asse.Minimum) OrElse Double.IsNaN(asse.Maximum) Then
                For Each s As Series In Series
                    For Each p As DataPoint In s.Points
                        Dim v As Double = asse.Scala(If(suX, p.XValue, p.YValues(0)))
                        If Not Double.IsNaN(v) AndAlso Not Double.IsInfinity(v) Then
                            minimo = Math.Min(minimo, v)
                            massimo = Math.Max(massimo, v)
                        End If
                    Next
                Next
            End If
            If Not Double.IsNaN(asse.Minimum) Then minimo = asse.Scala(asse.Minimum)
            If Not Double.IsNaN(asse.Maximum) Then massimo = asse.Scala(asse.Maximum)
            If Double.IsInfinity(minimo) OrElse Double.IsNaN(minimo) Then minimo = If(Double.IsInfinity(massimo) OrElse Double.IsNaN(massimo) OrElse massimo > 0, 0, massimo - 1)
            If Double.IsInfinity(massimo) OrElse Double.IsNaN(massimo) OrElse massimo <= minimo Then massimo = minimo + 1
            da = minimo
            a = massimo
        End Sub

        Private Function PixelX(ByVal v As Double) As Single
            Return Limita(_area.Left + (v - _x0) / (_x1 - _x0) * _area.Width)
        End Function

        Private Function PixelY(ByVal v As Double) As Single
            Return Limita(_area.Bottom - (v - _y0) / (_y1 - _y0) * _area.Height)
        End Function

        ' keeps far-off points within what GDI+ draws; NaN and infinite values give NaN (not drawn)
        Private Function Limita(ByVal p As Double) As Single
            If Double.IsInfinity(p) Then Return Single.NaN
            Return CSng(Math.Max(-100000.0, Math.Min(100000.0, p)))
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            _daDisegnare = False
            MyBase.OnPaint(e)
            If ChartAreas.Count = 0 Then Return
            Dim g As Graphics = e.Graphics
            ' Only the first area is measured and drawn, and every series goes into it whatever
            ' its ChartArea name says; the real control lays out each area separately and puts
            ' each series in the area it names.
            Dim a As ChartArea = ChartAreas(0)
            Misura()

            Dim alto As Single = 4
            For Each t As Title In Titles
                Dim larghezza As Single = g.MeasureString(t.Text, t.Font).Width
                g.DrawString(t.Text, t.Font, Brushes.Black, (Width - larghezza) / 2, alto)
                alto += t.Font.Height
            Next

            DisegnaAsse(g, a.AxisX, True)
            DisegnaAsse(g, a.AxisY, False)
            g.DrawRectangle(Pens.Gray, _area)

            Dim clip As Region = g.Clip
            g.SetClip(_area)
            For Each s As Series In Series
                DisegnaSerie(g, s, a)
            Next
            If a.CursorX.IsUserEnabled AndAlso Not Double.IsNaN(a.CursorX.Position) Then
                Dim px As Single = PixelX(a.CursorX.Position)
                Using penna As New Pen(a.CursorX.LineColor, a.CursorX.LineWidth)
                    g.DrawLine(penna, px, _area.Top, px, _area.Bottom)
                End Using
            End If
            g.Clip = clip
        End Sub

        Private Sub DisegnaAsse(ByVal g As Graphics, ByVal asse As Axis, ByVal suX As Boolean)
            Dim da As Double = If(suX, _x0, _y0), a As Double = If(suX, _x1, _y1)
            Dim valori As New List(Of Double)
            If asse.IsLogarithmic Then
                For k As Integer = CInt(Math.Ceiling(da)) To CInt(Math.Floor(a))
                    valori.Add(k)
                Next
            Else
                Dim passo As Double = asse.Interval
                ' An Interval that would give more than 40 labels is replaced by a fifth of the
                ' range, whereas the real control keeps the interval it was given.
                If passo <= 0 OrElse (a - da) / passo > 40 Then passo = (a - da) / 5
                For k As Long = CLng(Math.Ceiling(da / passo - 0.000001)) To CLng(Math.Floor(a / passo + 0.000001))
                    valori.Add(k * passo)
                Next
            End If
            Dim carattere As Font = Font
            For Each v As Double In valori
                Dim reale As Double = If(asse.IsLogarithmic, Math.Pow(10, v), v)
                Dim testo As String = reale.ToString(If(asse.LabelStyle.Format = "", "G4", asse.LabelStyle.Format))
                If suX Then
                    Dim px As Single = PixelX(v)
                    ' Grid lines are always light gray: Grid.LineColor and Interval, the minor
                    ' grid and the tick marks are never read, whereas the real control draws them
                    ' as set.
                    If asse.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, px, _area.Top, px, _area.Bottom)
                    If asse.Visibile() Then g.DrawString(testo, carattere, Brushes.Black, px - g.MeasureString(testo, carattere).Width / 2, _area.Bottom + 3)
                Else
                    Dim py As Single = PixelY(v)
                    If asse.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, _area.Left, py, _area.Right, py)
                    If asse.Visibile() Then g.DrawString(testo, carattere, Brushes.Black, _area.Left - g.MeasureString(testo, carattere).Width - 2, py - carattere.Height / 2)
                End If
            Next
            ' Only the X axis title is drawn; the real control also draws the Y axis title beside
            ' its axis.
            If suX AndAlso asse.Title <> "" Then g.DrawString(asse.Title, carattere, Brushes.Black, _area.Right - g.MeasureString(asse.Title, carattere).Width, _area.Bottom + 3 + carattere.Height)
        End Sub

        Private Sub DisegnaSerie(ByVal g As Graphics, ByVal s As Series, ByVal a As ChartArea)
            ' Every series with no Color of its own is steel blue, so such series look alike; the
            ' real control gives each one a different color from its palette.
            Dim colore As Color = If(s.Color.IsEmpty, Color.SteelBlue, s.Color)
            Dim punti As New List(Of PointF)
            If s.ChartType = SeriesChartType.Area Then
                For Each p As DataPoint In s.Points
                    Dim px As Single = PixelX(a.AxisX.Scala(p.XValue)), py As Single = PixelY(a.AxisY.Scala(p.YValues(0)))
                    If Not Single.IsNaN(px) AndAlso Not Single.IsNaN(py) Then punti.Add(New PointF(px, py))
                Next
                If punti.Count < 2 Then Return
                Dim base As Single = Math.Max(_area.Top, Math.Min(_area.Bottom, PixelY(0)))
                punti.Add(New PointF(punti(punti.Count - 1).X, base))
                punti.Add(New PointF(punti(0).X, base))
                Using pennello As New SolidBrush(colore)
                    g.FillPolygon(pennello, punti.ToArray())
                End Using
                Return
            End If
            ' One stroke per pixel column: its first, lowest, highest and last point.
            Using penna As New Pen(colore, s.BorderWidth)
                Dim colonna As Integer = Integer.MinValue
                Dim primo, basso, alto, ultimo As PointF
                For Each p As DataPoint In s.Points
                    Dim px As Single = PixelX(a.AxisX.Scala(p.XValue)), py As Single = PixelY(a.AxisY.Scala(p.YValues(0)))
                    If Single.IsNaN(px) OrElse Single.IsNaN(py) Then
                        If colonna <> Integer.MinValue Then punti.AddRange({primo, basso, alto, ultimo})
                        Traccia(g, penna, punti)
                        colonna = Integer.MinValue
                        Continue For
                    End If
                    Dim punto As New PointF(px, py)
                    If CInt(Math.Floor(px)) <> colonna Then
                        If colonna <> Integer.MinValue Then punti.AddRange({primo, basso, alto, ultimo})
                        colonna = CInt(Math.Floor(px))
                        primo = punto : basso = punto : alto = punto
                    ElseIf py > basso.Y Then
                        basso = punto
                    ElseIf py < alto.Y Then
                        alto = punto
                    End If
                    ultimo = punto
                Next
                If colonna <> Integer.MinValue Then punti.AddRange({primo, basso, alto, ultimo})
                Traccia(g, penna, punti)
            End Using
        End Sub

        Private Sub Traccia(ByVal g As Graphics, ByVal penna As Pen, ByVal punti As List(Of PointF))
            If punti.Count >= 2 Then g.DrawLines(penna, punti.ToArray())
            punti.Clear()
        End Sub

        ''' <summary>Sets each user-enabled cursor to the X value under the mouse before the MouseDown handlers run.</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If ChartAreas.Count > 0 Then
                Misura()
                For Each a As ChartArea In ChartAreas
                    If a.CursorX.IsUserEnabled Then
                        Dim v As Double = _x0 + (e.X - _area.Left) / _area.Width * (_x1 - _x0)
                        If a.CursorX.Interval > 0 Then v = Math.Round(v / a.CursorX.Interval) * a.CursorX.Interval
                        a.CursorX.Position = v
                    End If
                Next
                Invalidate()
            End If
            MyBase.OnMouseDown(e)
        End Sub
    End Class
End Namespace
