''' <summary>
''' Lets the user pick the signal filter and smoothing options and then start sector selection on
''' Form_base. The options live in shared variables rather than on this form: Load copies them into
''' the controls, and each control's change handler writes its state back, so other forms read the
''' current choices. The start button hides this form and Form_Spettro, filters the time signal,
''' sets up the time graph and draws the x, y and z traces, then shows the "processed" labels and
''' starts the blink timer.
''' </summary>
Public Class form_HVSR


    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    ''' <summary>
    ''' Filtering runs before the graph is set up and the three traces are drawn. The "processed"
    ''' labels are shown only after all three traces are done. Acquisition controls are disabled so
    ''' that only the sector group can be used.
    ''' </summary>
    Private Sub Button_start_selection_Click(sender As Object, e As EventArgs) Handles Button_start_selection.Click
        Form_base.GroupBox_ACQ.Enabled = False
        Form_base.GroupBox_settori.Enabled = True
        Form_base.GroupBox_settori.Visible = True
        abil_sel_settori = True
        Form_Spettro.Hide()
        Me.Hide()
        filtra_segnale_tempo()
        setta_grafico_tempo()
        grafico_x(gain, N_samples, Table_f, incr_graph_temp)
        grafico_y(gain, N_samples, Table_f, incr_graph_temp)
        grafico_z(gain, N_samples, Table_f, incr_graph_temp)
        Form_base.Label_z_processed.Visible = True
        Form_base.Label_x_processed.Visible = True
        Form_base.Label_y_processed.Visible = True
        ' This lets the hidden forms and the new labels repaint before the blink timer starts.
        Application.DoEvents()
        ' The blink timer ticks every 500 ms.
        Form_base.Timer_blink.Interval = 500
        Form_base.Timer_blink.Enabled = True
        ' The sector count starts from 0 each time selection starts.
        N_settore = 0
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Hide()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Setting a control's Checked or Value here also raises its change handler. That handler
    ''' writes the same shared flag again, so the variables and the controls stay in step.
    ''' </summary>
    Private Sub Button_default_Click(sender As Object, e As EventArgs) Handles Button_default.Click
        smoothing_fattore_prop_triang = 0.4
        LP_filtro_50Hz = False
        LP_filtro_10Hz = True
        HP_filtro_abilitato = True
        Triang_band_cost = False
        RadioButton_10.Checked = True
        RadioButton_cost.Checked = False
        RadioButton_prop.Checked = False
        CheckBox_HP.Checked = True
        NumericUpDown_banda.Value = 100
        smoothing_fattore_prop_triang = 0.4
        ' The same width that the control shows, whether or not its ValueChanged handler ran.
        smoothing_Triangolo_B = 100
    End Sub

    ''' <summary>
    ''' Only flags that are True change a control, and a False flag leaves that control as designed.
    ''' Setting Value throws if smoothing_Triangolo_B falls outside the control's Minimum and
    ''' Maximum.
    ''' </summary>
    Private Sub form_HVSR_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If LP_filtro_50Hz Then RadioButton_50.Checked = True
        If LP_filtro_10Hz Then RadioButton_10.Checked = True
        If HP_filtro_abilitato Then CheckBox_HP.Checked = True
        NumericUpDown_banda.Value = smoothing_Triangolo_B
    End Sub

    Private Sub CheckBox_HP_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_HP.CheckedChanged
        If CheckBox_HP.Checked = True Then
            HP_filtro_abilitato = True
        Else
            HP_filtro_abilitato = False
        End If

    End Sub

    Private Sub RadioButton_10_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_10.CheckedChanged
        If RadioButton_10.Checked = True Then
            LP_filtro_10Hz = True
        Else
            LP_filtro_10Hz = False
        End If

    End Sub

    Private Sub RadioButton_50_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_50.CheckedChanged

        If RadioButton_50.Checked = True Then
            LP_filtro_50Hz = True
        Else
            LP_filtro_50Hz = False
        End If
    End Sub

    Private Sub RadioButton_cost_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_cost.CheckedChanged

        If RadioButton_cost.Checked = True Then
            Triang_band_cost = True
        Else
            Triang_band_cost = False
        End If
    End Sub

    Private Sub RadioButton_prop_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_prop.CheckedChanged

        If RadioButton_prop.Checked = True Then
            ' Both smoothing buttons write the same flag. Unchecked, Proportional stores what
            ' Constant shows, so Default, which unchecks both, keeps proportional smoothing.
            Triang_band_cost = False
        Else
            Triang_band_cost = RadioButton_cost.Checked
        End If
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    ''' <summary>
    ''' Checking Exclude clears both low-pass flags. Unchecking it restores neither flag; one is set
    ''' again only when the 10 Hz or 50 Hz button becomes checked.
    ''' </summary>
    Private Sub RadioButton_exclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_exclude.CheckedChanged
        If RadioButton_exclude.Checked = True Then
            LP_filtro_10Hz = False
            LP_filtro_50Hz = False
        End If
    End Sub

    Private Sub NumericUpDown_banda_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_banda.ValueChanged
        ' The control's Decimal value is converted to the type of smoothing_Triangolo_B on
        ' assignment.
        smoothing_Triangolo_B = NumericUpDown_banda.Value
    End Sub
End Class
