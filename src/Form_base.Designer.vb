<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_base
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title2 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title3 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ApriToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SalvaToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.StampaToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Chart_time_x = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart_time_y = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart_time_z = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Label_x_processed = New System.Windows.Forms.Label()
        Me.Label_y_processed = New System.Windows.Forms.Label()
        Me.Label_z_processed = New System.Windows.Forms.Label()
        Me.GroupBox_ACQ = New System.Windows.Forms.GroupBox()
        Me.Label_porta = New System.Windows.Forms.Label()
        Me.ComboBox_porta = New System.Windows.Forms.ComboBox()
        Me.Button_apri_porta = New System.Windows.Forms.Button()
        Me.Label_strumento = New System.Windows.Forms.Label()
        Me.Label_durata = New System.Windows.Forms.Label()
        Me.NumericUpDown_ore = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_minuti = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_secondi = New System.Windows.Forms.NumericUpDown()
        Me.Label_Fs = New System.Windows.Forms.Label()
        Me.ComboBox_Fs = New System.Windows.Forms.ComboBox()
        Me.Label_Ts = New System.Windows.Forms.Label()
        Me.Button_salva_default = New System.Windows.Forms.Button()
        Me.Button_start = New System.Windows.Forms.Button()
        Me.Button_stop = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label_data = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Button_spettro = New System.Windows.Forms.Button()
        Me.GroupBox_settori = New System.Windows.Forms.GroupBox()
        Me.Label_settori = New System.Windows.Forms.Label()
        Me.Button_calcola = New System.Windows.Forms.Button()
        Me.Label_msg = New System.Windows.Forms.Label()
        Me.Timer_blink = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.Chart_time_x, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart_time_y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart_time_z, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_ACQ.SuspendLayout()
        CType(Me.NumericUpDown_ore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_minuti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_secondi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_settori.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriToolStripButton, Me.SalvaToolStripButton, Me.StampaToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1210, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'ApriToolStripButton
        '
        Me.ApriToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ApriToolStripButton.Name = "ApriToolStripButton"
        Me.ApriToolStripButton.Size = New System.Drawing.Size(40, 22)
        Me.ApriToolStripButton.Text = "&Open"
        '
        'SalvaToolStripButton
        '
        Me.SalvaToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SalvaToolStripButton.Enabled = False
        Me.SalvaToolStripButton.Name = "SalvaToolStripButton"
        Me.SalvaToolStripButton.Size = New System.Drawing.Size(35, 22)
        Me.SalvaToolStripButton.Text = "&Save"
        '
        'StampaToolStripButton
        '
        Me.StampaToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StampaToolStripButton.Enabled = False
        Me.StampaToolStripButton.Name = "StampaToolStripButton"
        Me.StampaToolStripButton.Size = New System.Drawing.Size(36, 22)
        Me.StampaToolStripButton.Text = "&Print"
        '
        'Chart_time_x
        '
        ChartArea1.CursorX.Interval = 1.0R
        ChartArea1.CursorX.IsUserEnabled = True
        ChartArea1.Name = "ChartArea1"
        Me.Chart_time_x.ChartAreas.Add(ChartArea1)
        Me.Chart_time_x.Location = New System.Drawing.Point(8, 30)
        Me.Chart_time_x.Name = "Chart_time_x"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series1.Name = "Series1"
        Me.Chart_time_x.Series.Add(Series1)
        Me.Chart_time_x.Size = New System.Drawing.Size(900, 225)
        Me.Chart_time_x.TabIndex = 1
        Me.Chart_time_x.Text = "Chart_time_x"
        Title1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Title1.Name = "Title1"
        Title1.Text = "X  AXIS"
        Me.Chart_time_x.Titles.Add(Title1)
        '
        'Chart_time_y
        '
        ChartArea2.CursorX.Interval = 1.0R
        ChartArea2.CursorX.IsUserEnabled = True
        ChartArea2.Name = "ChartArea1"
        Me.Chart_time_y.ChartAreas.Add(ChartArea2)
        Me.Chart_time_y.Location = New System.Drawing.Point(8, 260)
        Me.Chart_time_y.Name = "Chart_time_y"
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series2.Name = "Series1"
        Me.Chart_time_y.Series.Add(Series2)
        Me.Chart_time_y.Size = New System.Drawing.Size(900, 225)
        Me.Chart_time_y.TabIndex = 2
        Me.Chart_time_y.Text = "Chart_time_y"
        Title2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Title2.Name = "Title1"
        Title2.Text = "Y  AXIS"
        Me.Chart_time_y.Titles.Add(Title2)
        '
        'Chart_time_z
        '
        ChartArea3.CursorX.Interval = 1.0R
        ChartArea3.CursorX.IsUserEnabled = True
        ChartArea3.Name = "ChartArea1"
        Me.Chart_time_z.ChartAreas.Add(ChartArea3)
        Me.Chart_time_z.Location = New System.Drawing.Point(8, 490)
        Me.Chart_time_z.Name = "Chart_time_z"
        Series3.ChartArea = "ChartArea1"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series3.Name = "Series1"
        Me.Chart_time_z.Series.Add(Series3)
        Me.Chart_time_z.Size = New System.Drawing.Size(900, 225)
        Me.Chart_time_z.TabIndex = 3
        Me.Chart_time_z.Text = "Chart_time_z"
        Title3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Title3.Name = "Title1"
        Title3.Text = "Z  AXIS"
        Me.Chart_time_z.Titles.Add(Title3)
        '
        'Label_x_processed
        '
        Me.Label_x_processed.AutoSize = True
        Me.Label_x_processed.BackColor = System.Drawing.Color.White
        Me.Label_x_processed.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_x_processed.ForeColor = System.Drawing.Color.Red
        Me.Label_x_processed.Location = New System.Drawing.Point(790, 36)
        Me.Label_x_processed.Name = "Label_x_processed"
        Me.Label_x_processed.Size = New System.Drawing.Size(97, 17)
        Me.Label_x_processed.TabIndex = 4
        Me.Label_x_processed.Text = "PROCESSED"
        Me.Label_x_processed.Visible = False
        '
        'Label_y_processed
        '
        Me.Label_y_processed.AutoSize = True
        Me.Label_y_processed.BackColor = System.Drawing.Color.White
        Me.Label_y_processed.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_y_processed.ForeColor = System.Drawing.Color.Red
        Me.Label_y_processed.Location = New System.Drawing.Point(790, 266)
        Me.Label_y_processed.Name = "Label_y_processed"
        Me.Label_y_processed.Size = New System.Drawing.Size(97, 17)
        Me.Label_y_processed.TabIndex = 5
        Me.Label_y_processed.Text = "PROCESSED"
        Me.Label_y_processed.Visible = False
        '
        'Label_z_processed
        '
        Me.Label_z_processed.AutoSize = True
        Me.Label_z_processed.BackColor = System.Drawing.Color.White
        Me.Label_z_processed.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_z_processed.ForeColor = System.Drawing.Color.Red
        Me.Label_z_processed.Location = New System.Drawing.Point(790, 496)
        Me.Label_z_processed.Name = "Label_z_processed"
        Me.Label_z_processed.Size = New System.Drawing.Size(97, 17)
        Me.Label_z_processed.TabIndex = 6
        Me.Label_z_processed.Text = "PROCESSED"
        Me.Label_z_processed.Visible = False
        '
        'GroupBox_ACQ
        '
        Me.GroupBox_ACQ.Controls.Add(Me.Label_porta)
        Me.GroupBox_ACQ.Controls.Add(Me.ComboBox_porta)
        Me.GroupBox_ACQ.Controls.Add(Me.Button_apri_porta)
        Me.GroupBox_ACQ.Controls.Add(Me.Label_strumento)
        Me.GroupBox_ACQ.Controls.Add(Me.Label_durata)
        Me.GroupBox_ACQ.Controls.Add(Me.NumericUpDown_ore)
        Me.GroupBox_ACQ.Controls.Add(Me.NumericUpDown_minuti)
        Me.GroupBox_ACQ.Controls.Add(Me.NumericUpDown_secondi)
        Me.GroupBox_ACQ.Controls.Add(Me.Label_Fs)
        Me.GroupBox_ACQ.Controls.Add(Me.ComboBox_Fs)
        Me.GroupBox_ACQ.Controls.Add(Me.Label_Ts)
        Me.GroupBox_ACQ.Controls.Add(Me.Button_salva_default)
        Me.GroupBox_ACQ.Controls.Add(Me.Button_start)
        Me.GroupBox_ACQ.Controls.Add(Me.Button_stop)
        Me.GroupBox_ACQ.Controls.Add(Me.ProgressBar1)
        Me.GroupBox_ACQ.Controls.Add(Me.Label_data)
        Me.GroupBox_ACQ.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox_ACQ.Controls.Add(Me.Button_spettro)
        Me.GroupBox_ACQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_ACQ.Location = New System.Drawing.Point(916, 30)
        Me.GroupBox_ACQ.Name = "GroupBox_ACQ"
        Me.GroupBox_ACQ.Size = New System.Drawing.Size(286, 440)
        Me.GroupBox_ACQ.TabIndex = 7
        Me.GroupBox_ACQ.TabStop = False
        Me.GroupBox_ACQ.Text = "ACQUISITION"
        '
        'Label_porta
        '
        Me.Label_porta.AutoSize = True
        Me.Label_porta.Location = New System.Drawing.Point(10, 26)
        Me.Label_porta.Name = "Label_porta"
        Me.Label_porta.Size = New System.Drawing.Size(30, 15)
        Me.Label_porta.Text = "Port"
        '
        'ComboBox_porta
        '
        Me.ComboBox_porta.Location = New System.Drawing.Point(48, 22)
        Me.ComboBox_porta.Name = "ComboBox_porta"
        Me.ComboBox_porta.Size = New System.Drawing.Size(150, 23)
        Me.ComboBox_porta.TabIndex = 0
        '
        'Button_apri_porta
        '
        Me.Button_apri_porta.Location = New System.Drawing.Point(204, 20)
        Me.Button_apri_porta.Name = "Button_apri_porta"
        Me.Button_apri_porta.Size = New System.Drawing.Size(72, 27)
        Me.Button_apri_porta.TabIndex = 1
        Me.Button_apri_porta.Text = "OPEN"
        Me.Button_apri_porta.UseVisualStyleBackColor = True
        '
        'Label_strumento
        '
        Me.Label_strumento.Location = New System.Drawing.Point(10, 54)
        Me.Label_strumento.Name = "Label_strumento"
        Me.Label_strumento.Size = New System.Drawing.Size(266, 34)
        Me.Label_strumento.Text = "Battery: -   Detector: -"
        '
        'Label_durata
        '
        Me.Label_durata.AutoSize = True
        Me.Label_durata.Location = New System.Drawing.Point(10, 94)
        Me.Label_durata.Name = "Label_durata"
        Me.Label_durata.Size = New System.Drawing.Size(170, 15)
        Me.Label_durata.Text = "Duration (hours, min, sec)"
        '
        'NumericUpDown_ore
        '
        Me.NumericUpDown_ore.Location = New System.Drawing.Point(10, 114)
        Me.NumericUpDown_ore.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.NumericUpDown_ore.Name = "NumericUpDown_ore"
        Me.NumericUpDown_ore.Size = New System.Drawing.Size(80, 21)
        Me.NumericUpDown_ore.TabIndex = 2
        '
        'NumericUpDown_minuti
        '
        Me.NumericUpDown_minuti.Location = New System.Drawing.Point(103, 114)
        Me.NumericUpDown_minuti.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDown_minuti.Name = "NumericUpDown_minuti"
        Me.NumericUpDown_minuti.Size = New System.Drawing.Size(80, 21)
        Me.NumericUpDown_minuti.TabIndex = 3
        '
        'NumericUpDown_secondi
        '
        Me.NumericUpDown_secondi.Location = New System.Drawing.Point(196, 114)
        Me.NumericUpDown_secondi.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDown_secondi.Name = "NumericUpDown_secondi"
        Me.NumericUpDown_secondi.Size = New System.Drawing.Size(80, 21)
        Me.NumericUpDown_secondi.TabIndex = 4
        '
        'Label_Fs
        '
        Me.Label_Fs.AutoSize = True
        Me.Label_Fs.Location = New System.Drawing.Point(10, 150)
        Me.Label_Fs.Name = "Label_Fs"
        Me.Label_Fs.Size = New System.Drawing.Size(50, 15)
        Me.Label_Fs.Text = "Fs (Hz)"
        '
        'ComboBox_Fs
        '
        Me.ComboBox_Fs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Fs.Items.AddRange(New Object() {"250", "500"})
        Me.ComboBox_Fs.Location = New System.Drawing.Point(66, 146)
        Me.ComboBox_Fs.Name = "ComboBox_Fs"
        Me.ComboBox_Fs.Size = New System.Drawing.Size(70, 23)
        Me.ComboBox_Fs.TabIndex = 5
        '
        'Label_Ts
        '
        Me.Label_Ts.AutoSize = True
        Me.Label_Ts.Location = New System.Drawing.Point(146, 150)
        Me.Label_Ts.Name = "Label_Ts"
        Me.Label_Ts.Size = New System.Drawing.Size(60, 15)
        Me.Label_Ts.Text = "Ts"
        '
        'Button_salva_default
        '
        Me.Button_salva_default.Location = New System.Drawing.Point(10, 178)
        Me.Button_salva_default.Name = "Button_salva_default"
        Me.Button_salva_default.Size = New System.Drawing.Size(266, 28)
        Me.Button_salva_default.TabIndex = 6
        Me.Button_salva_default.Text = "Save as default"
        Me.Button_salva_default.UseVisualStyleBackColor = True
        '
        'Button_start
        '
        Me.Button_start.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_start.Location = New System.Drawing.Point(10, 216)
        Me.Button_start.Name = "Button_start"
        Me.Button_start.Size = New System.Drawing.Size(128, 50)
        Me.Button_start.TabIndex = 7
        Me.Button_start.Text = "START"
        Me.Button_start.UseVisualStyleBackColor = True
        '
        'Button_stop
        '
        Me.Button_stop.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_stop.Location = New System.Drawing.Point(148, 216)
        Me.Button_stop.Name = "Button_stop"
        Me.Button_stop.Size = New System.Drawing.Size(128, 50)
        Me.Button_stop.TabIndex = 8
        Me.Button_stop.Text = "STOP"
        Me.Button_stop.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 276)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(266, 18)
        Me.ProgressBar1.TabIndex = 9
        '
        'Label_data
        '
        Me.Label_data.AutoSize = True
        Me.Label_data.Location = New System.Drawing.Point(10, 304)
        Me.Label_data.Name = "Label_data"
        Me.Label_data.Size = New System.Drawing.Size(140, 15)
        Me.Label_data.Text = "Start time (saf file)"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(10, 324)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(266, 21)
        Me.DateTimePicker1.TabIndex = 10
        '
        'Button_spettro
        '
        Me.Button_spettro.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_spettro.Location = New System.Drawing.Point(10, 370)
        Me.Button_spettro.Name = "Button_spettro"
        Me.Button_spettro.Size = New System.Drawing.Size(266, 55)
        Me.Button_spettro.TabIndex = 11
        Me.Button_spettro.Text = "SPECTRUM"
        Me.Button_spettro.UseVisualStyleBackColor = True
        '
        'GroupBox_settori
        '
        Me.GroupBox_settori.Controls.Add(Me.Label_settori)
        Me.GroupBox_settori.Controls.Add(Me.Button_calcola)
        Me.GroupBox_settori.Location = New System.Drawing.Point(916, 478)
        Me.GroupBox_settori.Name = "GroupBox_settori"
        Me.GroupBox_settori.Size = New System.Drawing.Size(286, 160)
        Me.GroupBox_settori.TabIndex = 8
        Me.GroupBox_settori.TabStop = False
        Me.GroupBox_settori.Text = "TRANSIENT SECTORS"
        Me.GroupBox_settori.Visible = False
        '
        'Label_settori
        '
        Me.Label_settori.Location = New System.Drawing.Point(10, 20)
        Me.Label_settori.Name = "Label_settori"
        Me.Label_settori.Size = New System.Drawing.Size(266, 62)
        Me.Label_settori.Text = "Click a time chart at the start of a sector with transients, then at its end. Marked sectors are left out of the HVSR."
        '
        'Button_calcola
        '
        Me.Button_calcola.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_calcola.Location = New System.Drawing.Point(10, 92)
        Me.Button_calcola.Name = "Button_calcola"
        Me.Button_calcola.Size = New System.Drawing.Size(266, 55)
        Me.Button_calcola.TabIndex = 0
        Me.Button_calcola.Text = "COMPUTE HVSR"
        Me.Button_calcola.UseVisualStyleBackColor = True
        '
        'Label_msg
        '
        Me.Label_msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_msg.ForeColor = System.Drawing.Color.Red
        Me.Label_msg.Location = New System.Drawing.Point(916, 650)
        Me.Label_msg.Name = "Label_msg"
        Me.Label_msg.Size = New System.Drawing.Size(286, 30)
        Me.Label_msg.TabIndex = 9
        Me.Label_msg.Visible = False
        '
        'Timer_blink
        '
        Me.Timer_blink.Interval = 500
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 115200
        '
        'Form_base
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1210, 720)
        Me.Controls.Add(Me.Label_x_processed)
        Me.Controls.Add(Me.Label_y_processed)
        Me.Controls.Add(Me.Label_z_processed)
        Me.Controls.Add(Me.Chart_time_x)
        Me.Controls.Add(Me.Chart_time_y)
        Me.Controls.Add(Me.Chart_time_z)
        Me.Controls.Add(Me.GroupBox_ACQ)
        Me.Controls.Add(Me.GroupBox_settori)
        Me.Controls.Add(Me.Label_msg)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Form_base"
        Me.Text = "HVSR - three-axis seismic recorder"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.Chart_time_x, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart_time_y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart_time_z, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_ACQ.ResumeLayout(False)
        Me.GroupBox_ACQ.PerformLayout()
        CType(Me.NumericUpDown_ore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_minuti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_secondi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_settori.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ApriToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalvaToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents StampaToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Chart_time_x As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Chart_time_y As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Chart_time_z As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label_x_processed As System.Windows.Forms.Label
    Friend WithEvents Label_y_processed As System.Windows.Forms.Label
    Friend WithEvents Label_z_processed As System.Windows.Forms.Label
    Friend WithEvents GroupBox_ACQ As System.Windows.Forms.GroupBox
    Friend WithEvents Label_porta As System.Windows.Forms.Label
    Friend WithEvents ComboBox_porta As System.Windows.Forms.ComboBox
    Friend WithEvents Button_apri_porta As System.Windows.Forms.Button
    Friend WithEvents Label_strumento As System.Windows.Forms.Label
    Friend WithEvents Label_durata As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_ore As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_minuti As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_secondi As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label_Fs As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Fs As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Ts As System.Windows.Forms.Label
    Friend WithEvents Button_salva_default As System.Windows.Forms.Button
    Friend WithEvents Button_start As System.Windows.Forms.Button
    Friend WithEvents Button_stop As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label_data As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button_spettro As System.Windows.Forms.Button
    Friend WithEvents GroupBox_settori As System.Windows.Forms.GroupBox
    Friend WithEvents Label_settori As System.Windows.Forms.Label
    Friend WithEvents Button_calcola As System.Windows.Forms.Button
    Friend WithEvents Label_msg As System.Windows.Forms.Label
    Friend WithEvents Timer_blink As System.Windows.Forms.Timer
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
End Class
