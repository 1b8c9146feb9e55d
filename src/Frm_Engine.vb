' Binds an engine settings form to slots of the shared Define.IndataConfig array, with rated
' speed, a speed percentage and three optional conditions (CheckBox6, CheckBox9 and CheckBox10),
' each with a trackbar threshold. ReadValue copies array values into the controls and WriteValue
' copies them back. Define.ReadWriteFlag picks which of the two runs whenever the form's Enabled
' state changes, and closing the form always writes. Each trackbar stays in step with its
' NumericUpDown, and the labels show values derived from the rated speed. The ticked conditions
' are packed into sucessIndex, which is stored in slot 73.
Imports System.Windows.Forms

Public Class Frm_Engine
    ''' <summary>
    ''' The value equals (CheckBox6 ? 1 : 0) + (CheckBox9 ? 2 : 0) + (CheckBox10 ? 4 : 0) - 1. For
    ''' example, CheckBox6 with CheckBox10 gives 1 + 4 - 1 = 4.
    ''' </summary>
    Dim sucessIndex As Integer    '  0 :1  ,  1:2 ,2:1&2,  3:3 ,  4:1&3,   5: 2&3, 6: 1&2&3
    Private Sub Frm_Engine_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        ' ReadWriteFlag decides the direction. When True, the controls are reloaded from the
        ' array; otherwise their current values are stored.
        If Define.ReadWriteFlag Then
            ReadValue()
        Else
            WriteValue()
        End If
    End Sub

    Private Sub Frm_Engine_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Makes sure at least one condition is ticked before saving. Forcing CheckBox6 runs
        ' startIndex, so sucessIndex is stored as 0 instead of keeping a stale value.
        If CheckBox6.Checked = False And CheckBox10.Checked = False And CheckBox9.Checked = False Then
            CheckBox6.Checked = True
        End If
        WriteValue()
    End Sub

    Private Sub Frm_Engine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Left = NumericUpDown1.Left
        ' The list must be filled before ReadValue, because ReadValue sets SelectedIndex from slot
        ' 39.
        If Define.InitValue(1) = 0 Then
            ComboBox1.Items.AddRange(ParaSet.EngineType_C)
        Else
            ComboBox1.Items.AddRange(ParaSet.EngineType_E)
        End If
        ReadValue()
        CheckBox1.Checked = Define.SpeedFlag
        NumericUpDown1.Enabled = CheckBox1.Checked
        NumericUpDown6.Enabled = CheckBox1.Checked

        Label7.Enabled = CheckBox6.Checked
        Label74.Enabled = CheckBox6.Checked
        TrackBar24.Enabled = CheckBox6.Checked
        Label9.Enabled = CheckBox6.Checked
        NumericUpDown5.Enabled = CheckBox6.Checked

        Label8.Enabled = CheckBox9.Checked
        Label75.Enabled = CheckBox9.Checked
        TrackBar25.Enabled = CheckBox9.Checked
        Label10.Enabled = CheckBox9.Checked
        ' This overrides the CheckBox1-based assignment above, so NumericUpDown6 ends up following
        ' CheckBox9.
        NumericUpDown6.Enabled = CheckBox9.Checked

        Label13.Enabled = CheckBox10.Checked
        Label76.Enabled = CheckBox10.Checked
        TrackBar26.Enabled = CheckBox10.Checked
        Label12.Enabled = CheckBox10.Checked
        NumericUpDown7.Enabled = CheckBox10.Checked

        ' For this one model string, Panel1 is hidden and the group boxes shrink to close the gap.
        If Define.InitValue(0) = "HGM7110-DC" Then
            Panel1.Visible = False
            GroupBox11.Height = 90
            GroupBox4.Height = 160
        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        NumericUpDown5.Enabled = CheckBox6.Checked
        Label7.Enabled = CheckBox6.Checked
        Label74.Enabled = CheckBox6.Checked
        TrackBar24.Enabled = CheckBox6.Checked
        Label9.Enabled = CheckBox6.Checked
        ' Each toggle re-encodes sucessIndex. The same runs when selectCheck sets the boxes from
        ' code.
        startIndex()
    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        NumericUpDown6.Enabled = CheckBox9.Checked
        Label8.Enabled = CheckBox9.Checked
        Label75.Enabled = CheckBox9.Checked
        TrackBar25.Enabled = CheckBox9.Checked
        Label10.Enabled = CheckBox9.Checked
        startIndex()
    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        NumericUpDown7.Enabled = CheckBox10.Checked
        Label13.Enabled = CheckBox10.Checked
        Label76.Enabled = CheckBox10.Checked
        TrackBar26.Enabled = CheckBox10.Checked
        Label12.Enabled = CheckBox10.Checked
        startIndex()
    End Sub

    Private Sub ReadValue()
        ' Assigning a value outside a NumericUpDown or TrackBar range throws. Any control set
        ' before the failure keeps its new value, and the rest keep their old ones.
        Try
            '-------------------------------------------------
            NumericUpDown1.Value = Define.IndataConfig(40)
            ComboBox1.SelectedIndex = Define.IndataConfig(39)
            TrackBar1.Value = Define.IndataConfig(41)
            TrackBar2.Value = Define.IndataConfig(42)
            NumericUpDown2.Value = Define.IndataConfig(72)
            TrackBar24.Value = Define.IndataConfig(74)
            TrackBar25.Value = Define.IndataConfig(75)
            TrackBar26.Value = Define.IndataConfig(76)
            selectCheck()
            ' Slot 81 times the percentage over 1000. For example, 500 × 80 / 1000 shows
            ' "80%(40.0Hz)".
            Label9.Text = CStr(TrackBar24.Value) & "%(" & Format(Define.IndataConfig(81) * TrackBar24.Value / 1000, "0.0") & "Hz)"
            ' The percentage applies to the rated speed in TrackBar1. For example, 1500 × 95 / 100
            ' = 1425 r/min. CLng rounds any fraction to the nearest whole number.
            Label10.Text = CStr(TrackBar25.Value) & "%(" & CStr(CLng(TrackBar1.Value * TrackBar25.Value / 100)) & "r/min)"
            Label12.Text = CStr(TrackBar26.Value) & "kpa"
            Label42.Text = TrackBar1.Value & "r/min"
            Label44.Text = CStr(TrackBar2.Value) & "%(" & (CStr(CLng(TrackBar1.Value * TrackBar2.Value / 100))) & "r/min)"

            TrackBar24.Enabled = CheckBox6.Checked
            Label9.Enabled = CheckBox6.Checked

            TrackBar25.Enabled = CheckBox9.Checked
            Label10.Enabled = CheckBox9.Checked

            TrackBar26.Enabled = CheckBox10.Checked
            Label12.Enabled = CheckBox10.Checked

            '-------------------------------------------------
        Catch ex As Exception
            MsgBox(Me.Text & "   " & Common.Info(ParaSet.info_Text.读取配置数据错误))
        End Try

    End Sub

    Public Sub WriteValue()
        '-------------------------------------------------
        Define.IndataConfig(40) = NumericUpDown1.Value
        ' SelectedIndex is -1 when nothing is selected. In that case slot 39 keeps its previous
        ' value.
        If ComboBox1.SelectedIndex >= 0 Then Define.IndataConfig(39) = ComboBox1.SelectedIndex
        Define.IndataConfig(41) = TrackBar1.Value
        Define.IndataConfig(42) = TrackBar2.Value
        Define.IndataConfig(72) = NumericUpDown2.Value
        Define.IndataConfig(74) = TrackBar24.Value
        Define.IndataConfig(75) = TrackBar25.Value
        Define.IndataConfig(76) = TrackBar26.Value       'kpa
        ' Slot 73 gets the index packed by startIndex, which selectCheck decodes on the next read.
        Define.IndataConfig(73) = sucessIndex
        '-------------------------------------------------
    End Sub
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll, _
       TrackBar1.ValueChanged
        ' Setting the NumericUpDown raises its ValueChanged, which writes the same value back to
        ' the trackbar. Because that value is unchanged, the trackbar raises no further event and
        ' the loop stops.
        NumericUpDown3.Value = TrackBar1.Value
        Label42.Text = TrackBar1.Value & "r/min"
        Label44.Text = CStr(TrackBar2.Value) & "%(" & (CStr(CLng(TrackBar1.Value * TrackBar2.Value / 100))) & "r/min)"
        ' Label10 shows a speed derived from TrackBar1, so it is refreshed when the rated speed
        ' changes.
        Label10.Text = CStr(TrackBar25.Value) & "%(" & CStr(CLng(TrackBar1.Value * TrackBar25.Value / 100)) & "r/min)"
    End Sub

    Private Sub TrackBar2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll, _
        TrackBar2.ValueChanged
        NumericUpDown4.Value = TrackBar2.Value
        Label44.Text = CStr(TrackBar2.Value) & "%(" & (CStr(CLng(TrackBar1.Value * TrackBar2.Value / 100))) & "r/min)"
    End Sub

    Private Sub TrackBar24_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar24.Scroll, _
        TrackBar24.ValueChanged
        NumericUpDown5.Value = TrackBar24.Value
        Label9.Text = CStr(TrackBar24.Value) & "%(" & Format(Define.IndataConfig(81) * TrackBar24.Value / 1000, "#####.0") & "Hz)"
    End Sub

    Private Sub TrackBar25_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar25.Scroll, _
        TrackBar25.ValueChanged
        NumericUpDown6.Value = TrackBar25.Value
        Label10.Text = CStr(TrackBar25.Value) & "%(" & CStr(CLng(TrackBar1.Value * TrackBar25.Value / 100)) & "r/min)"
    End Sub

    Private Sub TrackBar26_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar26.Scroll, _
        TrackBar26.ValueChanged
        NumericUpDown7.Value = TrackBar26.Value
        Label12.Text = CStr(TrackBar26.Value) & "kpa"
    End Sub

    Private Sub selectCheck()
        ' Clearing all three boxes first means only the boxes encoded in slot 73 end up ticked.
        ' Each change fires startIndex, and the last change leaves the matching index. A value
        ' outside 0 to 6 leaves every box clear and sucessIndex unchanged.
        CheckBox9.Checked = False
        CheckBox10.Checked = False
        CheckBox6.Checked = False
        Dim indata As Double = Val(Define.IndataConfig(73))
        If indata = 0 Then
            CheckBox6.Checked = True
        ElseIf indata = 1 Then
            CheckBox9.Checked = True
        ElseIf indata = 2 Then
            CheckBox9.Checked = True
            CheckBox6.Checked = True
        ElseIf indata = 3 Then
            CheckBox10.Checked = True
        ElseIf indata = 4 Then
            CheckBox10.Checked = True
            CheckBox6.Checked = True
        ElseIf indata = 5 Then
            CheckBox10.Checked = True
            CheckBox9.Checked = True
        ElseIf indata = 6 Then
            CheckBox10.Checked = True
            CheckBox9.Checked = True
            CheckBox6.Checked = True
        End If
    End Sub

    Private Sub startIndex()
        ' Every ticked combination sets exactly one index. If no box is ticked, sucessIndex keeps
        ' its previous value.
        If CheckBox6.Checked = True And CheckBox10.Checked = False And CheckBox9.Checked = False Then
            sucessIndex = 0
        End If
        If CheckBox9.Checked = True And CheckBox10.Checked = False And CheckBox6.Checked = False Then
            sucessIndex = 1
        End If
        If CheckBox10.Checked = True And CheckBox6.Checked = False And CheckBox9.Checked = False Then
            sucessIndex = 3
        End If
        If CheckBox10.Checked = False And CheckBox6.Checked = True And CheckBox9.Checked = True Then
            sucessIndex = 2
        End If
        If CheckBox10.Checked = True And CheckBox6.Checked = True And CheckBox9.Checked = False Then
            sucessIndex = 4
        End If
        If CheckBox10.Checked = True And CheckBox6.Checked = False And CheckBox9.Checked = True Then
            sucessIndex = 5
        End If
        If CheckBox9.Checked = True And CheckBox10.Checked = True And CheckBox6.Checked = True Then
            sucessIndex = 6
        End If
    End Sub

    Private Sub GroupBox11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox11.MouseLeave
        ' Applies the same at-least-one rule as FormClosed, as soon as the pointer leaves the
        ' conditions group.
        If CheckBox6.Checked = False And CheckBox10.Checked = False And CheckBox9.Checked = False Then
            CheckBox6.Checked = True
        End If
    End Sub

    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        ' Click is raised by user clicks, not by the assignment in Load, so SpeedFlag changes only
        ' here.
        Define.SpeedFlag = CheckBox1.Checked
        NumericUpDown1.Enabled = CheckBox1.Checked
        ' With the first engine type selected, CheckBox9 is tied to CheckBox1. Setting it raises
        ' CheckBox9_CheckedChanged, which re-encodes sucessIndex.
        If ComboBox1.SelectedIndex = 0 Then
            CheckBox9.Checked = CheckBox1.Checked
            CheckBox9.Enabled = CheckBox1.Checked
            NumericUpDown6.Enabled = CheckBox1.Checked
        End If

    End Sub

    Private Sub MultiNumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown3.ValueChanged, NumericUpDown4.ValueChanged, NumericUpDown5.ValueChanged, NumericUpDown6.ValueChanged, NumericUpDown7.ValueChanged
        ' One handler serves all five NumericUpDowns. The sender's Name chooses which trackbar to
        ' update, so renaming a control breaks that pairing.
        Dim _nu As NumericUpDown = CType(sender, NumericUpDown)
        Select Case _nu.Name
            Case "NumericUpDown3"
                TrackBar1.Value = NumericUpDown3.Value
            Case "NumericUpDown4"
                TrackBar2.Value = NumericUpDown4.Value
            Case "NumericUpDown5"
                TrackBar24.Value = NumericUpDown5.Value
            Case "NumericUpDown6"
                TrackBar25.Value = NumericUpDown6.Value
            Case "NumericUpDown7"
                TrackBar26.Value = NumericUpDown7.Value
        End Select
    End Sub
End Class
