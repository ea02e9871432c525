<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Spettro
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla all'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea11 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series16 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series17 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea12 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series18 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea13 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series19 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title4 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea14 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series20 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title5 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea15 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series21 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title6 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea16 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series22 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title7 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button_evaluate = New System.Windows.Forms.Button()
        Me.Button_clean = New System.Windows.Forms.Button()
        Me.RadioButton_x = New System.Windows.Forms.RadioButton()
        Me.RadioButton_y = New System.Windows.Forms.RadioButton()
        Me.RadioButton_z = New System.Windows.Forms.RadioButton()
        Me.Label_freq = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Chart2 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Button_old = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton_log = New System.Windows.Forms.RadioButton()
        Me.RadioButton_lin = New System.Windows.Forms.RadioButton()
        Me.Button_3D = New System.Windows.Forms.Button()
        Me.Label_msg = New System.Windows.Forms.Label()
        Me.Chart_centrale = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Button_HVSR = New System.Windows.Forms.Button()
        Me.Chart_x = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart_y = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart_z = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart_HVSR = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Label_messaggio = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Chart_centrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart_x, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart_y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart_z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart_HVSR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(928, 510)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 57)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "EXIT"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button_evaluate
        '
        Me.Button_evaluate.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button_evaluate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_evaluate.ForeColor = System.Drawing.Color.White
        Me.Button_evaluate.Location = New System.Drawing.Point(922, 141)
        Me.Button_evaluate.Name = "Button_evaluate"
        Me.Button_evaluate.Size = New System.Drawing.Size(99, 55)
        Me.Button_evaluate.TabIndex = 5
        Me.Button_evaluate.Text = "Evaluate Spectrum"
        Me.Button_evaluate.UseVisualStyleBackColor = False
        '
        'Button_clean
        '
        Me.Button_clean.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_clean.Location = New System.Drawing.Point(932, 438)
        Me.Button_clean.Name = "Button_clean"
        Me.Button_clean.Size = New System.Drawing.Size(89, 25)
        Me.Button_clean.TabIndex = 6
        Me.Button_clean.Text = "CLEAN"
        Me.Button_clean.UseVisualStyleBackColor = True
        '
        'RadioButton_x
        '
        Me.RadioButton_x.AutoSize = True
        Me.RadioButton_x.Checked = True
        Me.RadioButton_x.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_x.ForeColor = System.Drawing.Color.Red
        Me.RadioButton_x.Location = New System.Drawing.Point(18, 33)
        Me.RadioButton_x.Name = "RadioButton_x"
        Me.RadioButton_x.Size = New System.Drawing.Size(96, 28)
        Me.RadioButton_x.TabIndex = 7
        Me.RadioButton_x.TabStop = True
        Me.RadioButton_x.Text = "X AXIS"
        Me.RadioButton_x.UseVisualStyleBackColor = True
        '
        'RadioButton_y
        '
        Me.RadioButton_y.AutoSize = True
        Me.RadioButton_y.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_y.ForeColor = System.Drawing.Color.Blue
        Me.RadioButton_y.Location = New System.Drawing.Point(138, 33)
        Me.RadioButton_y.Name = "RadioButton_y"
        Me.RadioButton_y.Size = New System.Drawing.Size(94, 28)
        Me.RadioButton_y.TabIndex = 8
        Me.RadioButton_y.Text = "Y AXIS"
        Me.RadioButton_y.UseVisualStyleBackColor = True
        '
        'RadioButton_z
        '
        Me.RadioButton_z.AutoSize = True
        Me.RadioButton_z.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_z.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RadioButton_z.Location = New System.Drawing.Point(254, 33)
        Me.RadioButton_z.Name = "RadioButton_z"
        Me.RadioButton_z.Size = New System.Drawing.Size(94, 28)
        Me.RadioButton_z.TabIndex = 9
        Me.RadioButton_z.Text = "Z AXIS"
        Me.RadioButton_z.UseVisualStyleBackColor = True
        '
        'Label_freq
        '
        Me.Label_freq.BackColor = System.Drawing.Color.White
        Me.Label_freq.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_freq.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_freq.Location = New System.Drawing.Point(411, 91)
        Me.Label_freq.Name = "Label_freq"
        Me.Label_freq.Size = New System.Drawing.Size(80, 30)
        Me.Label_freq.TabIndex = 14
        Me.Label_freq.Text = " 1234"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton_z)
        Me.GroupBox1.Controls.Add(Me.RadioButton_x)
        Me.GroupBox1.Controls.Add(Me.RadioButton_y)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(536, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(369, 82)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Axis"
        '
        'Chart2
        '
        Me.Chart2.BackImageTransparentColor = System.Drawing.Color.White
        Me.Chart2.BackSecondaryColor = System.Drawing.Color.White
        Me.Chart2.BorderSkin.PageColor = System.Drawing.Color.Silver
        Me.Chart2.BorderSkin.SkinStyle = System.Windows.Forms.DataVisualization.Charting.BorderSkinStyle.Emboss
        ChartArea11.AxisX.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[False]
        ChartArea11.AxisX.MajorGrid.Enabled = False
        ChartArea11.AxisX.MajorTickMark.Enabled = False
        ChartArea11.AxisY.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[False]
        ChartArea11.Name = "ChartArea1"
        Me.Chart2.ChartAreas.Add(ChartArea11)
        Me.Chart2.Location = New System.Drawing.Point(12, 14)
        Me.Chart2.Name = "Chart2"
        Series16.ChartArea = "ChartArea1"
        Series16.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series16.Name = "Series1"
        Series17.ChartArea = "ChartArea1"
        Series17.Name = "Series2"
        Me.Chart2.Series.Add(Series16)
        Me.Chart2.Series.Add(Series17)
        Me.Chart2.Size = New System.Drawing.Size(375, 107)
        Me.Chart2.TabIndex = 17
        Me.Chart2.Text = "Chart2"
        '
        'Button_old
        '
        Me.Button_old.Location = New System.Drawing.Point(934, 22)
        Me.Button_old.Name = "Button_old"
        Me.Button_old.Size = New System.Drawing.Size(66, 43)
        Me.Button_old.TabIndex = 18
        Me.Button_old.Text = "OLD"
        Me.Button_old.UseVisualStyleBackColor = True
        Me.Button_old.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton_log)
        Me.GroupBox2.Controls.Add(Me.RadioButton_lin)
        Me.GroupBox2.Location = New System.Drawing.Point(411, 11)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(110, 64)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " "
        '
        'RadioButton_log
        '
        Me.RadioButton_log.AutoSize = True
        Me.RadioButton_log.Checked = True
        Me.RadioButton_log.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_log.Location = New System.Drawing.Point(6, 34)
        Me.RadioButton_log.Name = "RadioButton_log"
        Me.RadioButton_log.Size = New System.Drawing.Size(85, 17)
        Me.RadioButton_log.TabIndex = 1
        Me.RadioButton_log.TabStop = True
        Me.RadioButton_log.Text = "Log X Axis"
        Me.RadioButton_log.UseVisualStyleBackColor = True
        '
        'RadioButton_lin
        '
        Me.RadioButton_lin.AutoSize = True
        Me.RadioButton_lin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_lin.Location = New System.Drawing.Point(4, 5)
        Me.RadioButton_lin.Name = "RadioButton_lin"
        Me.RadioButton_lin.Size = New System.Drawing.Size(99, 17)
        Me.RadioButton_lin.TabIndex = 0
        Me.RadioButton_lin.Text = "Linear X Axis"
        Me.RadioButton_lin.UseVisualStyleBackColor = True
        '
        'Button_3D
        '
        Me.Button_3D.Location = New System.Drawing.Point(934, 393)
        Me.Button_3D.Name = "Button_3D"
        Me.Button_3D.Size = New System.Drawing.Size(78, 39)
        Me.Button_3D.TabIndex = 20
        Me.Button_3D.Text = "3D"
        Me.Button_3D.UseVisualStyleBackColor = True
        Me.Button_3D.Visible = False
        '
        'Label_msg
        '
        Me.Label_msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_msg.Location = New System.Drawing.Point(346, 251)
        Me.Label_msg.Name = "Label_msg"
        Me.Label_msg.Size = New System.Drawing.Size(156, 63)
        Me.Label_msg.TabIndex = 22
        Me.Label_msg.Text = "Label2"
        Me.Label_msg.Visible = False
        '
        'Chart_centrale
        '
        ChartArea12.CursorX.Interval = 0.01R
        ChartArea12.CursorX.IsUserEnabled = True
        ChartArea12.CursorX.IsUserSelectionEnabled = True
        ChartArea12.CursorX.LineColor = System.Drawing.Color.Yellow
        ChartArea12.CursorX.LineWidth = 2
        ChartArea12.CursorX.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        ChartArea12.Name = "ChartArea1"
        Me.Chart_centrale.ChartAreas.Add(ChartArea12)
        Me.Chart_centrale.Location = New System.Drawing.Point(23, 147)
        Me.Chart_centrale.Name = "Chart_centrale"
        Series18.ChartArea = "ChartArea1"
        Series18.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        Series18.Name = "Series1"
        Me.Chart_centrale.Series.Add(Series18)
        Me.Chart_centrale.Size = New System.Drawing.Size(893, 420)
        Me.Chart_centrale.TabIndex = 21
        Me.Chart_centrale.Text = "Chart1"
        '
        'Button_HVSR
        '
        Me.Button_HVSR.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button_HVSR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_HVSR.ForeColor = System.Drawing.Color.White
        Me.Button_HVSR.Location = New System.Drawing.Point(925, 336)
        Me.Button_HVSR.Name = "Button_HVSR"
        Me.Button_HVSR.Size = New System.Drawing.Size(99, 51)
        Me.Button_HVSR.TabIndex = 25
        Me.Button_HVSR.Text = "HVSR"
        Me.Button_HVSR.UseVisualStyleBackColor = False
        '
        'Chart_x
        '
        Me.Chart_x.BorderSkin.PageColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Chart_x.BorderSkin.SkinStyle = System.Windows.Forms.DataVisualization.Charting.BorderSkinStyle.Emboss
        ChartArea13.Name = "ChartArea1"
        Me.Chart_x.ChartAreas.Add(ChartArea13)
        Me.Chart_x.Location = New System.Drawing.Point(13, 147)
        Me.Chart_x.Name = "Chart_x"
        Series19.ChartArea = "ChartArea1"
        Series19.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series19.Name = "Series1"
        Me.Chart_x.Series.Add(Series19)
        Me.Chart_x.Size = New System.Drawing.Size(302, 185)
        Me.Chart_x.TabIndex = 26
        Me.Chart_x.Text = "Chart3"
        Title4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Title4.Name = "Title1"
        Title4.Text = "X  AXIS"
        Me.Chart_x.Titles.Add(Title4)
        Me.Chart_x.Visible = False
        '
        'Chart_y
        '
        Me.Chart_y.BorderSkin.PageColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Chart_y.BorderSkin.SkinStyle = System.Windows.Forms.DataVisualization.Charting.BorderSkinStyle.Emboss
        ChartArea14.Name = "ChartArea1"
        Me.Chart_y.ChartAreas.Add(ChartArea14)
        Me.Chart_y.Location = New System.Drawing.Point(333, 147)
        Me.Chart_y.Name = "Chart_y"
        Series20.ChartArea = "ChartArea1"
        Series20.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series20.Name = "Series1"
        Me.Chart_y.Series.Add(Series20)
        Me.Chart_y.Size = New System.Drawing.Size(290, 185)
        Me.Chart_y.TabIndex = 27
        Me.Chart_y.Text = "Chart4"
        Title5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Title5.Name = "Title1"
        Title5.Text = "Y  AXIS"
        Me.Chart_y.Titles.Add(Title5)
        Me.Chart_y.Visible = False
        '
        'Chart_z
        '
        Me.Chart_z.BorderSkin.PageColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Chart_z.BorderSkin.SkinStyle = System.Windows.Forms.DataVisualization.Charting.BorderSkinStyle.Emboss
        ChartArea15.Name = "ChartArea1"
        Me.Chart_z.ChartAreas.Add(ChartArea15)
        Me.Chart_z.Location = New System.Drawing.Point(629, 147)
        Me.Chart_z.Name = "Chart_z"
        Series21.ChartArea = "ChartArea1"
        Series21.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series21.Name = "Series1"
        Me.Chart_z.Series.Add(Series21)
        Me.Chart_z.Size = New System.Drawing.Size(276, 185)
        Me.Chart_z.TabIndex = 28
        Me.Chart_z.Text = "Chart5"
        Title6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Title6.Name = "Title1"
        Title6.Text = "Z  AXIS"
        Me.Chart_z.Titles.Add(Title6)
        Me.Chart_z.Visible = False
        '
        'Chart_HVSR
        '
        Me.Chart_HVSR.BorderSkin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Chart_HVSR.BorderSkin.SkinStyle = System.Windows.Forms.DataVisualization.Charting.BorderSkinStyle.FrameTitle1
        ChartArea16.CursorX.IsUserEnabled = True
        ChartArea16.Name = "ChartArea1"
        Me.Chart_HVSR.ChartAreas.Add(ChartArea16)
        Me.Chart_HVSR.Location = New System.Drawing.Point(286, 338)
        Me.Chart_HVSR.Name = "Chart_HVSR"
        Series22.ChartArea = "ChartArea1"
        Series22.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series22.Name = "Series1"
        Me.Chart_HVSR.Series.Add(Series22)
        Me.Chart_HVSR.Size = New System.Drawing.Size(394, 229)
        Me.Chart_HVSR.TabIndex = 30
        Me.Chart_HVSR.Text = "Chart5"
        Title7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Title7.Name = "HVSR"
        Title7.Text = "HVSR"
        Me.Chart_HVSR.Titles.Add(Title7)
        Me.Chart_HVSR.Visible = False
        '
        'Label_messaggio
        '
        Me.Label_messaggio.AutoSize = True
        Me.Label_messaggio.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_messaggio.Location = New System.Drawing.Point(439, 423)
        Me.Label_messaggio.Name = "Label_messaggio"
        Me.Label_messaggio.Size = New System.Drawing.Size(113, 31)
        Me.Label_messaggio.TabIndex = 31
        Me.Label_messaggio.Text = "WAIT..."
        Me.Label_messaggio.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(503, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 20)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Hz"
        '
        'Form_Spettro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1036, 579)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label_messaggio)
        Me.Controls.Add(Me.Chart_HVSR)
        Me.Controls.Add(Me.Chart_z)
        Me.Controls.Add(Me.Chart_y)
        Me.Controls.Add(Me.Chart_x)
        Me.Controls.Add(Me.Button_HVSR)
        Me.Controls.Add(Me.Label_msg)
        Me.Controls.Add(Me.Chart_centrale)
        Me.Controls.Add(Me.Button_3D)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button_old)
        Me.Controls.Add(Me.Chart2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label_freq)
        Me.Controls.Add(Me.Button_clean)
        Me.Controls.Add(Me.Button_evaluate)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form_Spettro"
        Me.Text = "SPECTRUM"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.Chart_centrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart_x, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart_y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart_z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart_HVSR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button_evaluate As System.Windows.Forms.Button
    Friend WithEvents Button_clean As System.Windows.Forms.Button
    Friend WithEvents RadioButton_x As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_y As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_z As System.Windows.Forms.RadioButton
    Friend WithEvents Label_freq As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Chart2 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Button_old As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_log As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_lin As System.Windows.Forms.RadioButton
    Friend WithEvents Button_3D As System.Windows.Forms.Button
    Friend WithEvents Label_msg As System.Windows.Forms.Label
    Friend WithEvents Chart_centrale As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Button_HVSR As System.Windows.Forms.Button
    Friend WithEvents Chart_x As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Chart_y As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Chart_z As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Chart_HVSR As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label_messaggio As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
