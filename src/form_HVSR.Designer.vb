<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_HVSR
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button_start_selection = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton_exclude = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioButton_50 = New System.Windows.Forms.RadioButton()
        Me.RadioButton_10 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RadioButton_prop = New System.Windows.Forms.RadioButton()
        Me.RadioButton_cost = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumericUpDown_banda = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_HP = New System.Windows.Forms.CheckBox()
        Me.Button_default = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDown_banda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(35, 360)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(502, 72)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please select, from the time signals of the 3 axis, sectors that contain transien" &
    "ts.  Use the mouse to select start and end point."
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(35, 452)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(529, 68)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "These sectors will be not considered during evaluation of HVSR curve."
        '
        'Button_start_selection
        '
        Me.Button_start_selection.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_start_selection.Location = New System.Drawing.Point(39, 544)
        Me.Button_start_selection.Name = "Button_start_selection"
        Me.Button_start_selection.Size = New System.Drawing.Size(124, 65)
        Me.Button_start_selection.TabIndex = 2
        Me.Button_start_selection.Text = "Start Selection"
        Me.Button_start_selection.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(433, 558)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(78, 47)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "EXIT"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(48, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(477, 44)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Evaluation of HVSR following Nakamura method"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton_exclude)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.RadioButton_50)
        Me.GroupBox2.Controls.Add(Me.RadioButton_10)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(39, 61)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(212, 177)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "LP Filter"
        '
        'RadioButton_exclude
        '
        Me.RadioButton_exclude.AutoSize = True
        Me.RadioButton_exclude.Location = New System.Drawing.Point(23, 142)
        Me.RadioButton_exclude.Name = "RadioButton_exclude"
        Me.RadioButton_exclude.Size = New System.Drawing.Size(82, 21)
        Me.RadioButton_exclude.TabIndex = 3
        Me.RadioButton_exclude.TabStop = True
        Me.RadioButton_exclude.Text = "Exclude"
        Me.RadioButton_exclude.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(149, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "3 poles Butterworth"
        '
        'RadioButton_50
        '
        Me.RadioButton_50.AutoSize = True
        Me.RadioButton_50.Location = New System.Drawing.Point(23, 115)
        Me.RadioButton_50.Name = "RadioButton_50"
        Me.RadioButton_50.Size = New System.Drawing.Size(68, 21)
        Me.RadioButton_50.TabIndex = 1
        Me.RadioButton_50.Text = "50 Hz"
        Me.RadioButton_50.UseVisualStyleBackColor = True
        '
        'RadioButton_10
        '
        Me.RadioButton_10.AutoSize = True
        Me.RadioButton_10.Checked = True
        Me.RadioButton_10.Location = New System.Drawing.Point(23, 88)
        Me.RadioButton_10.Name = "RadioButton_10"
        Me.RadioButton_10.Size = New System.Drawing.Size(68, 21)
        Me.RadioButton_10.TabIndex = 0
        Me.RadioButton_10.TabStop = True
        Me.RadioButton_10.Text = "10 Hz"
        Me.RadioButton_10.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.RadioButton_prop)
        Me.GroupBox1.Controls.Add(Me.RadioButton_cost)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown_banda)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(294, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(217, 179)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SMOOTHING"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 17)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Triangular"
        '
        'RadioButton_prop
        '
        Me.RadioButton_prop.AutoSize = True
        Me.RadioButton_prop.Location = New System.Drawing.Point(22, 142)
        Me.RadioButton_prop.Name = "RadioButton_prop"
        Me.RadioButton_prop.Size = New System.Drawing.Size(115, 21)
        Me.RadioButton_prop.TabIndex = 9
        Me.RadioButton_prop.Text = "Proportional"
        Me.RadioButton_prop.UseVisualStyleBackColor = True
        Me.RadioButton_prop.Visible = False
        '
        'RadioButton_cost
        '
        Me.RadioButton_cost.AutoSize = True
        Me.RadioButton_cost.Checked = True
        Me.RadioButton_cost.Location = New System.Drawing.Point(22, 63)
        Me.RadioButton_cost.Name = "RadioButton_cost"
        Me.RadioButton_cost.Size = New System.Drawing.Size(90, 21)
        Me.RadioButton_cost.TabIndex = 8
        Me.RadioButton_cost.TabStop = True
        Me.RadioButton_cost.Text = "Constant"
        Me.RadioButton_cost.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(83, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 17)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "points/16384"
        '
        'NumericUpDown_banda
        '
        Me.NumericUpDown_banda.Location = New System.Drawing.Point(22, 99)
        Me.NumericUpDown_banda.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NumericUpDown_banda.Name = "NumericUpDown_banda"
        Me.NumericUpDown_banda.Size = New System.Drawing.Size(55, 23)
        Me.NumericUpDown_banda.TabIndex = 0
        Me.NumericUpDown_banda.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'CheckBox_HP
        '
        Me.CheckBox_HP.AutoSize = True
        Me.CheckBox_HP.Checked = True
        Me.CheckBox_HP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_HP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_HP.Location = New System.Drawing.Point(39, 273)
        Me.CheckBox_HP.Name = "CheckBox_HP"
        Me.CheckBox_HP.Size = New System.Drawing.Size(107, 17)
        Me.CheckBox_HP.TabIndex = 10
        Me.CheckBox_HP.Text = "HP Filter/1 Hz"
        Me.CheckBox_HP.UseVisualStyleBackColor = True
        '
        'Button_default
        '
        Me.Button_default.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_default.Location = New System.Drawing.Point(305, 267)
        Me.Button_default.Name = "Button_default"
        Me.Button_default.Size = New System.Drawing.Size(140, 27)
        Me.Button_default.TabIndex = 13
        Me.Button_default.Text = "Default Settings"
        Me.Button_default.UseVisualStyleBackColor = True
        '
        'form_HVSR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 617)
        Me.Controls.Add(Me.Button_default)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBox_HP)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button_start_selection)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "form_HVSR"
        Me.ShowIcon = False
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDown_banda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button_start_selection As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RadioButton_50 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_10 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RadioButton_prop As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_cost As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_banda As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_HP As System.Windows.Forms.CheckBox
    Friend WithEvents Button_default As System.Windows.Forms.Button
    Friend WithEvents RadioButton_exclude As System.Windows.Forms.RadioButton
End Class
