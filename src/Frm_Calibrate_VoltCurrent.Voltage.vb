' Drives a calibration screen that shows live readings and works out new calibration coefficients
' from reference values the operator types in. On each tick, Timer1_Tick copies the shared arrays
' RealTimeData (live readings) and JZSJData (stored coefficients) into RValue and RXishu,
' refreshes the labels and enables or disables the controls. Each button handler reads RValue and
' RXishu as of the last tick, fills the shared JZDataBuf, checks every computed coefficient
' against 700..1300, and only then sets ComCmd.WriteJZData to an offset plus CompanyJZAddr. A
' failed check returns before WriteJZData is touched, so no request code is posted.
Imports System
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Security.Permissions

Partial Public Class Frm_Calibrate_VoltCurrent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs every Timer1 interval and is the only place here that refreshes RValue and RXishu, so a
    ''' button click works with values that are at most one tick old. JZSJData(0) = 1 locks
    ''' GroupBox2 and 0 unlocks it; any other value leaves its state as it was.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If JZSJData(0) = 1 Then
            GroupBox2.Enabled = False
        ElseIf JZSJData(0) = 0 Then
            GroupBox2.Enabled = True
        End If
        ' MainsACSystem caches the last seen ModConfig(0), so the rescale below runs once per
        ' change, not on every tick. The six mains entries are converted in place by the factor
        ' 1.732. For example, 400 becomes 230.95 when the mode changes to 0, and 230 becomes
        ' 398.36 when it changes to any non-zero value. Each result must stay inside that
        ' control's Minimum and Maximum, or the NumericUpDown setter throws.
        If MainsACSystem <> ModConfig(0) Then
            MainsACSystem = ModConfig(0)
            If MainsACSystem = 0 Then
                NumericUpDown1.Value = NumericUpDown1.Value / 1.732
                NumericUpDown2.Value = NumericUpDown2.Value / 1.732
                NumericUpDown3.Value = NumericUpDown3.Value / 1.732
                NumericUpDown16.Value = NumericUpDown16.Value / 1.732
                NumericUpDown17.Value = NumericUpDown17.Value / 1.732
                NumericUpDown18.Value = NumericUpDown18.Value / 1.732
            Else
                NumericUpDown1.Value = NumericUpDown1.Value * 1.732
                NumericUpDown2.Value = NumericUpDown2.Value * 1.732
                NumericUpDown3.Value = NumericUpDown3.Value * 1.732
                NumericUpDown16.Value = NumericUpDown16.Value * 1.732
                NumericUpDown17.Value = NumericUpDown17.Value * 1.732
                NumericUpDown18.Value = NumericUpDown18.Value * 1.732
            End If
        End If

        ' Same in-place rescale for the generator entries, driven by ModConfig(77). Only 0 and 1
        ' rescale; any other value updates the cache without touching the entries. The order 6, 5,
        ' 4 matches GenVolt(0), (1) and (2), which Button6, Button5 and Button4 use.
        If GensACSystem <> ModConfig(77) Then
            GensACSystem = ModConfig(77)  '发电机相序
            If GensACSystem = 0 Then
                NumericUpDown6.Value = NumericUpDown6.Value / 1.732
                NumericUpDown5.Value = NumericUpDown5.Value / 1.732
                NumericUpDown4.Value = NumericUpDown4.Value / 1.732
                NumericUpDown21.Value = NumericUpDown21.Value / 1.732
                NumericUpDown22.Value = NumericUpDown22.Value / 1.732
                NumericUpDown23.Value = NumericUpDown23.Value / 1.732
            ElseIf GensACSystem = 1 Then
                NumericUpDown6.Value = NumericUpDown6.Value * 1.732
                NumericUpDown5.Value = NumericUpDown5.Value * 1.732
                NumericUpDown4.Value = NumericUpDown4.Value * 1.732
                NumericUpDown21.Value = NumericUpDown21.Value * 1.732
                NumericUpDown22.Value = NumericUpDown22.Value * 1.732
                NumericUpDown23.Value = NumericUpDown23.Value * 1.732
            End If
        End If

        ' The live-reading snapshot keeps index order that the handlers depend on. MainVolt(0..2)
        ' come from RealTimeData 11..13 and go with NumericUpDown1..3. MainVolt(3..5) come from
        ' 8..10 and go with NumericUpDown16..18 in Button20. GenVolt follows the same split with
        ' 31..33 and 28..30.
        RValue.MainVolt(0) = RealTimeData(11)
        RValue.MainVolt(1) = RealTimeData(12)
        RValue.MainVolt(2) = RealTimeData(13)
        RValue.MainVolt(3) = RealTimeData(8)
        RValue.MainVolt(4) = RealTimeData(9)
        RValue.MainVolt(5) = RealTimeData(10)
        RValue.GenVolt(0) = RealTimeData(31)
        RValue.GenVolt(1) = RealTimeData(32)
        RValue.GenVolt(2) = RealTimeData(33)
        RValue.GenVolt(3) = RealTimeData(28)
        RValue.GenVolt(4) = RealTimeData(29)
        RValue.GenVolt(5) = RealTimeData(30)
        RValue.PFM(0) = RealTimeData(80)
        RValue.PFM(1) = RealTimeData(81)
        RValue.PFM(2) = RealTimeData(82)
        RValue.Current(0) = RealTimeData(48)
        RValue.Current(1) = RealTimeData(49)
        RValue.Current(2) = RealTimeData(50)
        RValue.Current(3) = RealTimeData(51)


        ' SensorD(1) and Other(2) are both read from RealTimeData(103), so they always hold the
        ' same raw value.
        RValue.SensorD(0) = RealTimeData(101)
        RValue.SensorD(1) = RealTimeData(103)
        RValue.SensorD(2) = RealTimeData(105)
        RValue.SensorD(3) = RealTimeData(107)
        RValue.SensorD(4) = RealTimeData(109)
        RValue.SensorD(5) = RealTimeData(95)
        RValue.SensorD(6) = RealTimeData(96)
        RValue.Pile(0) = RealTimeData(126)
        RValue.Pile(1) = RealTimeData(128)
        RValue.Pile(2) = RealTimeData(130)
        RValue.Pile(3) = RealTimeData(131)
        RValue.Other(0) = RealTimeData(45)
        RValue.Other(1) = RealTimeData(47)
        RValue.Other(2) = RealTimeData(103)


        ' The coefficient snapshot keeps the same index order as RValue, so that RXishu.X(i) and
        ' RValue.X(i) form one pair in the calibration formula. RXishu.Other(0..2) reads the same
        ' JZSJData(1..3) as MainVolt(3..5).
        RXishu.MainVolt(0) = JZSJData(7)
        RXishu.MainVolt(1) = JZSJData(8)
        RXishu.MainVolt(2) = JZSJData(9)
        RXishu.MainVolt(3) = JZSJData(1)
        RXishu.MainVolt(4) = JZSJData(2)
        RXishu.MainVolt(5) = JZSJData(3)

        RXishu.PFM(0) = JZSJData(22)
        RXishu.PFM(1) = JZSJData(23)
        RXishu.PFM(2) = JZSJData(24)
        RXishu.PFM(3) = JZSJData(19)
        RXishu.PFM(4) = JZSJData(20)
        RXishu.PFM(5) = JZSJData(21)

        RXishu.GenVolt(0) = JZSJData(10)
        RXishu.GenVolt(1) = JZSJData(11)
        RXishu.GenVolt(2) = JZSJData(12)
        RXishu.GenVolt(3) = JZSJData(4)
        RXishu.GenVolt(4) = JZSJData(5)
        RXishu.GenVolt(5) = JZSJData(6)
        RXishu.PFG(0) = JZSJData(28)
        RXishu.PFG(1) = JZSJData(29)
        RXishu.PFG(2) = JZSJData(30)
        RXishu.PFG(3) = JZSJData(25)
        RXishu.PFG(4) = JZSJData(26)
        RXishu.PFG(5) = JZSJData(27)
        RXishu.Current(0) = JZSJData(13)
        RXishu.Current(1) = JZSJData(14)
        RXishu.Current(2) = JZSJData(15)
        RXishu.Current(3) = JZSJData(16)

        RXishu.SensorD(0) = JZSJData(35)
        RXishu.SensorD(1) = JZSJData(36)
        RXishu.SensorD(2) = JZSJData(37)
        RXishu.SensorD(3) = JZSJData(38)
        RXishu.SensorD(4) = JZSJData(39)
        RXishu.SensorD(5) = JZSJData(17)
        RXishu.SensorD(6) = JZSJData(18)
        RXishu.SensorR(0) = JZSJData(42)
        RXishu.SensorR(1) = JZSJData(43)
        RXishu.SensorR(2) = JZSJData(44)
        RXishu.SensorR(3) = JZSJData(45)
        RXishu.SensorR(4) = JZSJData(46)
        RXishu.Pile(0) = JZSJData(31)
        RXishu.Pile(1) = JZSJData(32)
        RXishu.Pile(2) = JZSJData(33)
        RXishu.Pile(3) = JZSJData(34)
        RXishu.Other(0) = JZSJData(1)
        RXishu.Other(1) = JZSJData(2)
        RXishu.Other(2) = JZSJData(3)

        ' The raw values carry fixed scale factors. Other(1) and Other(2) are shown divided by
        ' 100, currents and SensorD(5..6) divided by 10, and the voltages as they are. The current
        ' handlers undo this by multiplying the entry by 10.
        Label90.Text = RValue.Other(0)
        Label91.Text = RValue.Other(1) / 100
        Label92.Text = RValue.Other(2) / 100
        Label2.Text = RValue.MainVolt(0)
        Label3.Text = RValue.MainVolt(1)
        Label5.Text = RValue.MainVolt(2)
        Label33.Text = RValue.MainVolt(3)
        Label35.Text = RValue.MainVolt(4)
        Label39.Text = RValue.MainVolt(5)
        Label11.Text = RValue.GenVolt(0)
        Label9.Text = RValue.GenVolt(1)
        Label7.Text = RValue.GenVolt(2)
        Label41.Text = RValue.GenVolt(3)
        Label43.Text = RValue.GenVolt(4)
        Label50.Text = RValue.GenVolt(5)
        Label17.Text = RValue.Current(0) / 10
        Label15.Text = RValue.Current(1) / 10
        Label13.Text = RValue.Current(2) / 10
        Label63.Text = RValue.Current(3) / 10
        Label29.Text = RValue.SensorD(5) / 10
        Label37.Text = RValue.SensorD(6) / 10

        ' The raw values 32767 and 65535 are shown as the markers "+ + +" and "x x x" instead of
        ' numbers. Any other raw value is divided by 10 and shown with one decimal, so 253 becomes
        ' "25.3". The same three-way check repeats for SensorD(1) through SensorD(4).
        If RValue.SensorD(0) = 32767 Then
            Label47.Text = "+ + +"
        ElseIf RValue.SensorD(0) = 65535 Then
            Label47.Text = "x x x"
        Else
            Label47.Text = Format(RValue.SensorD(0) / 10, "#0.0")
        End If

        If RValue.SensorD(1) = 32767 Then
            Label21.Text = "+ + +"
        ElseIf RValue.SensorD(1) = 65535 Then
            Label21.Text = "x x x"
        Else
            Label21.Text = Format(RValue.SensorD(1) / 10, "#0.0")
        End If

        If RValue.SensorD(2) = 32767 Then
            Label19.Text = "+ + +"
        ElseIf RValue.SensorD(2) = 65535 Then
            Label19.Text = "x x x"
        Else
            Label19.Text = Format(RValue.SensorD(2) / 10, "#0.0")
        End If

        If RValue.SensorD(3) = 32767 Then
            Label65.Text = "+ + +"
        ElseIf RValue.SensorD(3) = 65535 Then
            Label65.Text = "x x x"
        Else
            Label65.Text = Format(RValue.SensorD(3) / 10, "#0.0")
        End If

        If RValue.SensorD(4) = 32767 Then
            Label68.Text = "+ + +"
        ElseIf RValue.SensorD(4) = 65535 Then
            Label68.Text = "x x x"
        Else
            Label68.Text = Format(RValue.SensorD(4) / 10, "#0.0")
        End If

        ' While either serial error flag is set, every calibration button is disabled so that no
        ' write request can be queued. The other branch re-enables them all. It also makes a few
        ' extra controls visible, and nothing here hides them again, so they stay visible once the
        ' link has been good for one tick.
        If ComData_Err Or Com_Err Then  '串口异常  
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
            Button6.Enabled = False
            Button7.Enabled = False
            Button8.Enabled = False
            Button9.Enabled = False
            Button10.Enabled = False
            Button11.Enabled = False
            Button15.Enabled = False
            Button19.Enabled = False
            Button20.Enabled = False
            Button21.Enabled = False
            Button22.Enabled = False
            Button24.Enabled = False
            Button26.Enabled = False
            Button27.Enabled = False
            Button28.Enabled = False
            Button29.Enabled = False
            Button30.Enabled = False
            Button32.Enabled = False
            Button33.Enabled = False
            Button43.Enabled = False
            Button44.Enabled = False
            Button45.Enabled = False
            Button17.Enabled = False
            Button18.Enabled = False
            Button25.Enabled = False
            Button46.Enabled = False
            Button47.Enabled = False
            Button48.Enabled = False
            Button49.Enabled = False
            Button50.Enabled = False
            Button51.Enabled = False
            Button53.Enabled = False
            Button54.Enabled = False
        Else
            Button49.Enabled = True
            Button50.Enabled = True
            Button51.Enabled = True
            Button53.Enabled = True
            Button54.Enabled = True
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True
            Button8.Enabled = True
            Button9.Enabled = True
            Button10.Enabled = True
            Button11.Enabled = True
            Button15.Enabled = True
            Button19.Enabled = True
            Button20.Enabled = True
            Button21.Enabled = True
            Button22.Enabled = True
            Button24.Enabled = True
            Button26.Enabled = True
            Button27.Enabled = True
            Button28.Enabled = True
            Button29.Enabled = True
            Button30.Enabled = True
            Button32.Enabled = True
            Button33.Enabled = True
            Button43.Enabled = True
            Button44.Enabled = True
            Button45.Enabled = True
            Button44.Visible = True
            Button45.Visible = True
            Label64.Visible = True
            Label65.Visible = True
            NumericUpDown13.Visible = True
            Label67.Visible = True
            Label68.Visible = True
            NumericUpDown14.Visible = True
            Button17.Enabled = True
            Button18.Enabled = True
            Button25.Enabled = True
            Button46.Enabled = True
            Button47.Enabled = True
            Button48.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The new coefficient is the entered reference times the current coefficient, divided by the
    ''' live reading. The divisor Abs(reading - 1) + 1 equals the reading whenever the reading is 1
    ''' or more, and is 2 for a reading of 0, which avoids a division by zero. Example: entry 230,
    ''' coefficient 1000, reading 225 gives 230 * 1000 / 225 ≈ 1022, which passes the check.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown1.Value * RXishu.MainVolt(0) / (System.Math.Abs(RValue.MainVolt(0) - 1) + 1)

        ' With a coefficient near 1000, this window allows about ±30 % correction. Entry 230
        ' against reading 150 gives about 1533 and is rejected with a message, leaving WriteJZData
        ' unchanged.
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ' The offset picks the write request. The single-value requests are 7..9 for mains, 10..12
        ' for generator and 13..15 for current; the nine-slot requests are 1 for mains and 4 for
        ' generator, each added to CompanyJZAddr.
        ComCmd.WriteJZData = 7 + CompanyJZAddr

    End Sub

    ''' <summary>
    ''' Same as Button1 for the second mains entry, paired with MainVolt(1), with request offset 8.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown2.Value * RXishu.MainVolt(1) / (System.Math.Abs(RValue.MainVolt(1) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 8 + CompanyJZAddr

    End Sub

    ''' <summary>
    ''' Same as Button1 for the third mains entry, paired with MainVolt(2), with request offset 9.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown3.Value * RXishu.MainVolt(2) / (System.Math.Abs(RValue.MainVolt(2) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 9 + CompanyJZAddr

    End Sub

    ''' <summary>
    ''' Builds a nine-slot buffer for all mains channels at once. Slots 0..2 come from
    ''' NumericUpDown16..18 with MainVolt(3..5), slots 3..5 are filled with 65535, and slots 6..8
    ''' come from NumericUpDown1..3 with MainVolt(0..2).
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        ReDim JZDataBuf(8)

        JZDataBuf(0) = NumericUpDown16.Value * RXishu.MainVolt(3) / (System.Math.Abs(RValue.MainVolt(3) - 1) + 1)
        JZDataBuf(1) = NumericUpDown17.Value * RXishu.MainVolt(4) / (System.Math.Abs(RValue.MainVolt(4) - 1) + 1)
        JZDataBuf(2) = NumericUpDown18.Value * RXishu.MainVolt(5) / (System.Math.Abs(RValue.MainVolt(5) - 1) + 1)
        JZDataBuf(3) = 65535
        JZDataBuf(4) = 65535
        JZDataBuf(5) = 65535

        JZDataBuf(6) = NumericUpDown1.Value * RXishu.MainVolt(0) / (System.Math.Abs(RValue.MainVolt(0) - 1) + 1)
        JZDataBuf(7) = NumericUpDown2.Value * RXishu.MainVolt(1) / (System.Math.Abs(RValue.MainVolt(1) - 1) + 1)
        JZDataBuf(8) = NumericUpDown3.Value * RXishu.MainVolt(2) / (System.Math.Abs(RValue.MainVolt(2) - 1) + 1)

        ' All six computed slots must fall within 700..1300; one value out of range rejects the
        ' whole buffer. Slots 3..5 are not checked because they are fixed at 65535.
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Or JZDataBuf(1) < 700 Or JZDataBuf(1) > 1300 Or JZDataBuf(2) < 700 Or JZDataBuf(2) > 1300 Or JZDataBuf(6) < 700 Or JZDataBuf(6) > 1300 Or JZDataBuf(7) < 700 Or JZDataBuf(7) > 1300 Or JZDataBuf(8) < 700 Or JZDataBuf(8) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 1 + CompanyJZAddr

    End Sub

    ''' <summary>
    ''' Fills the same nine-slot layout and request code as Button20, but with 1000 in every
    ''' computed slot, and skips the range check because 1000 lies inside it. Through the Button1
    ''' formula, 1000 is also the value a coefficient of 1000 keeps when the entry equals the
    ''' reading.
    ''' </summary>
    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        ReDim JZDataBuf(8)

        JZDataBuf(0) = 1000
        JZDataBuf(1) = 1000
        JZDataBuf(2) = 1000
        JZDataBuf(3) = 65535
        JZDataBuf(4) = 65535
        JZDataBuf(5) = 65535

        JZDataBuf(6) = 1000
        JZDataBuf(7) = 1000
        JZDataBuf(8) = 1000
        ComCmd.WriteJZData = 1 + CompanyJZAddr

    End Sub

    ''' <summary>
    ''' The generator counterpart of Button1. NumericUpDown6 is paired with GenVolt(0), and the
    ''' result uses request offset 10.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown6.Value * RXishu.GenVolt(0) / (System.Math.Abs(RValue.GenVolt(0) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 10 + CompanyJZAddr
    End Sub

    ''' <summary>
    ''' Generator second channel: NumericUpDown5 is paired with GenVolt(1), with request offset 11.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown5.Value * RXishu.GenVolt(1) / (System.Math.Abs(RValue.GenVolt(1) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 11 + CompanyJZAddr
    End Sub

    ''' <summary>
    ''' Generator third channel: NumericUpDown4 is paired with GenVolt(2), with request offset 12.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown4.Value * RXishu.GenVolt(2) / (System.Math.Abs(RValue.GenVolt(2) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 12 + CompanyJZAddr
    End Sub

    ''' <summary>
    ''' The generator counterpart of Button20. Slots 0..2 come from NumericUpDown21..23 with
    ''' GenVolt(3..5), slots 6..8 from NumericUpDown6, 5 and 4 with GenVolt(0..2), and slots 3..5
    ''' hold 65535; the result uses request offset 4.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        ReDim JZDataBuf(8)

        JZDataBuf(0) = NumericUpDown21.Value * RXishu.GenVolt(3) / (System.Math.Abs(RValue.GenVolt(3) - 1) + 1)
        JZDataBuf(1) = NumericUpDown22.Value * RXishu.GenVolt(4) / (System.Math.Abs(RValue.GenVolt(4) - 1) + 1)
        JZDataBuf(2) = NumericUpDown23.Value * RXishu.GenVolt(5) / (System.Math.Abs(RValue.GenVolt(5) - 1) + 1)
        JZDataBuf(3) = 65535
        JZDataBuf(4) = 65535
        JZDataBuf(5) = 65535

        JZDataBuf(6) = NumericUpDown6.Value * RXishu.GenVolt(0) / (System.Math.Abs(RValue.GenVolt(0) - 1) + 1)
        JZDataBuf(7) = NumericUpDown5.Value * RXishu.GenVolt(1) / (System.Math.Abs(RValue.GenVolt(1) - 1) + 1)
        JZDataBuf(8) = NumericUpDown4.Value * RXishu.GenVolt(2) / (System.Math.Abs(RValue.GenVolt(2) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Or JZDataBuf(1) < 700 Or JZDataBuf(1) > 1300 Or JZDataBuf(2) < 700 Or JZDataBuf(2) > 1300 Or JZDataBuf(6) < 700 Or JZDataBuf(6) > 1300 Or JZDataBuf(7) < 700 Or JZDataBuf(7) > 1300 Or JZDataBuf(8) < 700 Or JZDataBuf(8) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 4 + CompanyJZAddr
    End Sub

    ''' <summary>
    ''' Fills the generator nine-slot buffer with 1000 in every computed slot, the same way Button28
    ''' does for mains, and posts request offset 4 without a range check.
    ''' </summary>
    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        ReDim JZDataBuf(8)
        JZDataBuf(0) = 1000
        JZDataBuf(1) = 1000
        JZDataBuf(2) = 1000
        JZDataBuf(3) = 65535
        JZDataBuf(4) = 65535
        JZDataBuf(5) = 65535

        JZDataBuf(6) = 1000
        JZDataBuf(7) = 1000
        JZDataBuf(8) = 1000
        ComCmd.WriteJZData = 4 + CompanyJZAddr
    End Sub

    ''' <summary>
    ''' The entry is multiplied by 10 to match the raw current reading, which is in tenths (the
    ''' display divides it by 10). Example: entry 50.0 becomes 500; with coefficient 1000 and raw
    ''' reading 490, that gives 500 * 1000 / 490 ≈ 1020, which passes and posts offset 13.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown9.Value * 10 * RXishu.Current(0) / (System.Math.Abs(RValue.Current(0) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 13 + CompanyJZAddr
    End Sub

    ''' <summary>
    ''' Second current channel: NumericUpDown8 is paired with Current(1), using the same ×10
    ''' scaling, with request offset 14.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown8.Value * 10 * RXishu.Current(1) / (System.Math.Abs(RValue.Current(1) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 14 + CompanyJZAddr
    End Sub

    ''' <summary>
    ''' Third current channel: NumericUpDown7 is paired with Current(2), using the same ×10 scaling,
    ''' with request offset 15.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown7.Value * 10 * RXishu.Current(2) / (System.Math.Abs(RValue.Current(2) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Common.Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ComCmd.WriteJZData = 15 + CompanyJZAddr
    End Sub

End Class
