' Calibrates current channels and engine sensor channels. Each handler computes new coefficient
' words into the shared JZDataBuf array, then sets ComCmd.WriteJZData to an address offset added
' to CompanyJZAddr. Ratio channels scale a stored coefficient from RXishu by the entered target
' (times 10) over the value from RValue, and continue only when every result lies between 700 and
' 1300. Offset channels instead add the gap between target and reading to the stored value. Reset
' handlers skip validation and write 1000 into every slot. Step handlers move one PFM or PFG
' coefficient by one. A failed check shows a message and leaves WriteJZData unset.
Partial Public Class Frm_Calibrate_VoltCurrent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the value 1 is tested. A 1 sends PFM writes to offsets 22 to 24 and PFG writes to 28 to
    ''' 30. Any other value, including 0 before it is assigned, sends them to 19 to 21 and 25 to 27.
    ''' </summary>
    Dim MainsACSystem, GensACSystem As UInt16
    ''' <summary>
    ''' Holds the values that the ratio formulas divide into the target and that the offset formulas
    ''' subtract from it. The same index always pairs with the same index of RXishu, except in the
    ''' SensorR branches.
    ''' </summary>
    Private RValue As ReadValue
    ''' <summary>
    ''' Holds the stored coefficients that every ratio and offset formula starts from, and that the
    ''' step handlers move by one.
    ''' </summary>
    Private RXishu As ReadXishu

    Friend WithEvents NumericUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown8 As System.Windows.Forms.NumericUpDown

#Region "采集系数"
    ''' <summary>
    ''' Recomputes all three current coefficients together, so they reach the device in a single
    ''' write starting at offset 13.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        ReDim JZDataBuf(2)
        ' Abs(x - 1) + 1 equals x for readings of 1 or more and 2 - x below that, so the divisor
        ' is never zero. Example: target 100, coefficient 1000, reading 1001 gives
        ' 100*10*1000/1001, about 999, which passes the check.
        JZDataBuf(0) = NumericUpDown9.Value * 10 * RXishu.Current(0) / (Math.Abs(RValue.Current(0) - 1) + 1)
        JZDataBuf(1) = NumericUpDown8.Value * 10 * RXishu.Current(1) / (Math.Abs(RValue.Current(1) - 1) + 1)
        JZDataBuf(2) = NumericUpDown7.Value * 10 * RXishu.Current(2) / (Math.Abs(RValue.Current(2) - 1) + 1)

        ' Or does not short-circuit, so all three values are compared. One out-of-range phase
        ' blocks the whole write, leaving no partial update.
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Or (JZDataBuf(1) < 700 Or JZDataBuf(1) > 1300) Or (JZDataBuf(2) < 700 Or JZDataBuf(2) > 1300) Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If

        ' Reached only after validation, so WriteJZData is set only when JZDataBuf holds three
        ' accepted values.
        ComCmd.WriteJZData = 13 + CompanyJZAddr
    End Sub
    ''' <summary>
    ''' Resets coefficients starting at offset 13, filling four slots with 1000, one more than the
    ''' calibration handler writes there. No range check is needed because 1000 lies inside 700 to
    ''' 1300.
    ''' </summary>
    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        ReDim JZDataBuf(3)
        JZDataBuf(0) = 1000
        JZDataBuf(1) = 1000
        JZDataBuf(2) = 1000
        JZDataBuf(3) = 1000
        ComCmd.WriteJZData = 13 + CompanyJZAddr '采集系数
    End Sub

    ''' <summary>
    ''' Lowers the first PFM coefficient by one step. It starts from the stored value rather than
    ''' any reading, so no target input is involved.
    ''' </summary>
    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        ' Example: a stored 1000 becomes 999 and is written. A stored 700 would become 699 and be
        ' refused, so the value can never be stepped below the window.
        JZDataBuf(0) = RXishu.PFM(0) - 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        ' The same buffer goes to one of two address blocks. This choice must match the one the
        ' other PFM handlers make, or the step would land on a different slot than the reset.
        If MainsACSystem = 1 Then
            ComCmd.WriteJZData = 22 + CompanyJZAddr    'A相电压
        Else
            ComCmd.WriteJZData = 19 + CompanyJZAddr    'A相电压
        End If
    End Sub

    ''' <summary>
    ''' Raises the first PFM coefficient by one. A stored 1300 would become 1301 and be rejected.
    ''' </summary>
    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFM(0) + 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If MainsACSystem = 1 Then
            ComCmd.WriteJZData = 22 + CompanyJZAddr    'A相电压
        Else
            ComCmd.WriteJZData = 19 + CompanyJZAddr    'A相电压
        End If
    End Sub

    ''' <summary>
    ''' Same step-down pattern for the second PFM coefficient, writing to offset 23 or 20.
    ''' </summary>
    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFM(1) - 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If MainsACSystem = 1 Then
            ComCmd.WriteJZData = 23 + CompanyJZAddr    'B相电压
        Else
            ComCmd.WriteJZData = 20 + CompanyJZAddr    'B相电压
        End If
    End Sub

    ''' <summary>
    ''' Step-up counterpart for the second PFM coefficient, written to the same offsets as its
    ''' step-down handler.
    ''' </summary>
    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFM(1) + 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If MainsACSystem = 1 Then
            ComCmd.WriteJZData = 23 + CompanyJZAddr    'B相电压
        Else
            ComCmd.WriteJZData = 20 + CompanyJZAddr    'B相电压
        End If
    End Sub

    ''' <summary>
    ''' Step-down for the third PFM coefficient, at offset 24 or 21.
    ''' </summary>
    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFM(2) - 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If MainsACSystem = 1 Then
            ComCmd.WriteJZData = 24 + CompanyJZAddr    'C相电压
        Else
            ComCmd.WriteJZData = 21 + CompanyJZAddr    'C相电压
        End If
    End Sub

    ''' <summary>
    ''' Step-up for the third PFM coefficient, at the same offsets as its step-down handler.
    ''' </summary>
    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFM(2) + 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If MainsACSystem = 1 Then
            ComCmd.WriteJZData = 24 + CompanyJZAddr    'C相电压
        Else
            ComCmd.WriteJZData = 21 + CompanyJZAddr    'C相电压
        End If
    End Sub
    ''' <summary>
    ''' Resets all three PFM coefficients to 1000 in one write starting at the block's first offset,
    ''' 22 or 19. That block covers the same three slots the single-step handlers address one at a
    ''' time.
    ''' </summary>
    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(2)
        JZDataBuf(0) = 1000
        JZDataBuf(1) = 1000
        JZDataBuf(2) = 1000
        If MainsACSystem = 1 Then
            ComCmd.WriteJZData = 22 + CompanyJZAddr    '采集系数
        Else
            ComCmd.WriteJZData = 19 + CompanyJZAddr    '采集系数
        End If
    End Sub

    ''' <summary>
    ''' PFG counterpart of the PFM step handlers. Here GensACSystem chooses between offset 28 and 25
    ''' for the first coefficient.
    ''' </summary>
    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFG(0) - 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If GensACSystem = 1 Then
            ComCmd.WriteJZData = 28 + CompanyJZAddr    'A相电压
        Else
            ComCmd.WriteJZData = 25 + CompanyJZAddr    'A相电压
        End If
    End Sub
    ''' <summary>
    ''' Steps the second PFG coefficient down, at offset 29 or 26.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFG(1) - 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If GensACSystem = 1 Then
            ComCmd.WriteJZData = 29 + CompanyJZAddr    'B相电压
        Else
            ComCmd.WriteJZData = 26 + CompanyJZAddr    'B相电压
        End If
    End Sub
    ''' <summary>
    ''' Steps the third PFG coefficient down, at offset 30 or 27.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFG(2) - 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If GensACSystem = 1 Then
            ComCmd.WriteJZData = 30 + CompanyJZAddr    'C相电压
        Else
            ComCmd.WriteJZData = 27 + CompanyJZAddr    'C相电压
        End If
    End Sub
    ''' <summary>
    ''' Steps the first PFG coefficient up. The 700 to 1300 window again limits how far repeated
    ''' steps can move it.
    ''' </summary>
    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFG(0) + 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If GensACSystem = 1 Then
            ComCmd.WriteJZData = 28 + CompanyJZAddr    'A相电压
        Else
            ComCmd.WriteJZData = 25 + CompanyJZAddr    'A相电压
        End If
    End Sub
    ''' <summary>
    ''' Steps the second PFG coefficient up, at offset 29 or 26.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFG(1) + 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If GensACSystem = 1 Then
            ComCmd.WriteJZData = 29 + CompanyJZAddr    'B相电压
        Else
            ComCmd.WriteJZData = 26 + CompanyJZAddr    'B相电压
        End If
    End Sub
    ''' <summary>
    ''' Steps the third PFG coefficient up, at offset 30 or 27.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(0)
        JZDataBuf(0) = RXishu.PFG(2) + 1
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        If GensACSystem = 1 Then
            ComCmd.WriteJZData = 30 + CompanyJZAddr    'C相电压
        Else
            ComCmd.WriteJZData = 27 + CompanyJZAddr    'C相电压
        End If
    End Sub
    ''' <summary>
    ''' Resets the three PFG coefficients to 1000, starting at offset 28 or 25 according to
    ''' GensACSystem.
    ''' </summary>
    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReDim JZDataBuf(2)
        JZDataBuf(0) = 1000
        JZDataBuf(1) = 1000
        JZDataBuf(2) = 1000
        If GensACSystem = 1 Then
            ComCmd.WriteJZData = 28 + CompanyJZAddr    '采集系数
        Else
            ComCmd.WriteJZData = 25 + CompanyJZAddr    '采集系数
        End If
    End Sub
    ''' <summary>
    ''' Ratio calibration of the sensor at index 5 alone, written as one word at offset 17. It uses
    ''' the same formula and window as the current channels.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown15.Value * 10 * RXishu.SensorD(5) / (Math.Abs(RValue.SensorD(5) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        ComCmd.WriteJZData = 17 + CompanyJZAddr  'A318
    End Sub
    ''' <summary>
    ''' Ratio calibration of the sensor at index 6 alone, written at offset 18, the slot right after
    ''' the one Button15 writes.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown19.Value * 10 * RXishu.SensorD(6) / (Math.Abs(RValue.SensorD(6) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        ComCmd.WriteJZData = 18 + CompanyJZAddr  'A319
    End Sub

    ''' <summary>
    ''' Computes both index 5 and index 6 coefficients and sends them as a two-word buffer starting
    ''' at offset 17. Either value outside the window cancels both.
    ''' </summary>
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        ReDim JZDataBuf(1)
        JZDataBuf(0) = NumericUpDown15.Value * 10 * RXishu.SensorD(5) / (Math.Abs(RValue.SensorD(5) - 1) + 1)
        JZDataBuf(1) = NumericUpDown19.Value * 10 * RXishu.SensorD(6) / (Math.Abs(RValue.SensorD(6) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Or
            (JZDataBuf(1) < 700 Or JZDataBuf(1) > 1300) Then
            MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
            Exit Sub
        End If
        ComCmd.WriteJZData = 17 + CompanyJZAddr  'A318
    End Sub
    ''' <summary>
    ''' Resets the two sensor coefficients at offsets 17 onward to 1000, without validation.
    ''' </summary>
    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        ReDim JZDataBuf(1)
        JZDataBuf(0) = 1000
        JZDataBuf(1) = 1000
        ComCmd.WriteJZData = 17 + CompanyJZAddr  'A318
    End Sub

    ''' <summary>
    ''' Chooses between ratio and offset calibration for the sensor at index 0. The mode depends on
    ''' the model string in InitValue(0) and on configuration entry 354.
    ''' </summary>
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        ReDim JZDataBuf(0)
        If InitValue(0) = "HGM7110-DC" Then
            ' The values 2 and 15 select the multiplicative path. Every other value, and every
            ' other model, uses the additive offset path.
            If ModConfig(354) = 2 Or ModConfig(354) = 15 Then
                ' The coefficient comes from RXishu.SensorR while the reading comes from
                ' RValue.SensorD, so these two arrays must stay aligned by index.
                JZDataBuf(0) = NumericUpDown20.Value * 10 * RXishu.SensorR(0) / (Math.Abs(RValue.SensorD(0) - 1) + 1)
                If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ComCmd.WriteJZData = 42 + CompanyJZAddr  'A335
            Else
                ' Offset path: new value = target*10 - reading + stored offset. Example: target
                ' 25.0 gives 250; with reading 248 and stored offset 5 the result is 7.
                JZDataBuf(0) = Cuint16(Cint16(NumericUpDown20.Value * 10) - Cint16(RValue.SensorD(0)) + Cint16(RXishu.SensorD(0)))
                ' Accepted results are those up to 200 or from 65336 up; anything strictly between
                ' is refused. The example result 7 passes.
                If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ' The offset path writes to a different slot, offset 35, than the ratio path,
                ' which writes to 42. The two modes therefore keep separate stored values.
                ComCmd.WriteJZData = 35 + CompanyJZAddr  'A310
            End If
        Else
            ' Models other than the tested one always take the offset path, with the same formula,
            ' window and offset 35.
            JZDataBuf(0) = Cuint16(Cint16(NumericUpDown20.Value * 10) - Cint16(RValue.SensorD(0)) + Cint16(RXishu.SensorD(0)))
            If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                Exit Sub
            End If
            ComCmd.WriteJZData = 35 + CompanyJZAddr  'A310 冷却液温度
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Same two-mode calibration for the sensor at index 1. Configuration entry 405 selects the
    ''' mode, NumericUpDown11 supplies the target, and the result goes to offset 43 (ratio) or 36
    ''' (offset).
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ReDim JZDataBuf(0)
        If InitValue(0) = "HGM7110-DC" Then
            If ModConfig(405) = 2 Or ModConfig(405) = 15 Then
                JZDataBuf(0) = NumericUpDown11.Value * 10 * RXishu.SensorR(1) / (Math.Abs(RValue.SensorD(1) - 1) + 1)
                If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ComCmd.WriteJZData = 43 + CompanyJZAddr  'A366
            Else
                ' Example: target 3.0 gives 30; with reading 32 and stored offset 0 the result is
                ' -2 before conversion. It passes only if Cuint16 maps it to 65336 or above.
                JZDataBuf(0) = Cuint16(Cint16(NumericUpDown11.Value * 10) - Cint16(RValue.SensorD(1)) + Cint16(RXishu.SensorD(1)))
                If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ComCmd.WriteJZData = 36 + CompanyJZAddr  'A311 机油压力
            End If
        Else
            JZDataBuf(0) = Cuint16(Cint16(NumericUpDown11.Value * 10) - Cint16(RValue.SensorD(1)) + Cint16(RXishu.SensorD(1)))
            If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                Exit Sub
            End If
            ComCmd.WriteJZData = 36 + CompanyJZAddr  'A311 机油压力 7610
        End If

    End Sub
    ''' <summary>
    ''' Index 2 variant. Configuration entry 405 is replaced by entry 448, the target comes from
    ''' NumericUpDown10, and the addresses are 44 (ratio) and 37 (offset).
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ReDim JZDataBuf(0)
        If InitValue(0) = "HGM7110-DC" Then
            If ModConfig(448) = 2 Or ModConfig(448) = 15 Then
                JZDataBuf(0) = NumericUpDown10.Value * 10 * RXishu.SensorR(2) / (Math.Abs(RValue.SensorD(2) - 1) + 1)
                If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ComCmd.WriteJZData = 44 + CompanyJZAddr  'A367
            Else
                JZDataBuf(0) = Cuint16(Cint16(NumericUpDown10.Value * 10) - Cint16(RValue.SensorD(2)) + Cint16(RXishu.SensorD(2)))
                If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ComCmd.WriteJZData = 37 + CompanyJZAddr  'A312 燃油压力
            End If
        Else
            JZDataBuf(0) = Cuint16(Cint16(NumericUpDown10.Value * 10) - Cint16(RValue.SensorD(2)) + Cint16(RXishu.SensorD(2)))
            If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                Exit Sub
            End If
            ComCmd.WriteJZData = 37 + CompanyJZAddr  'A312 燃油压力
        End If

    End Sub

    ''' <summary>
    ''' Index 3 variant. Entry 495 decides the mode, NumericUpDown13 supplies the target, and the
    ''' write goes to 45 or 38.
    ''' </summary>
    Private Sub Button44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button44.Click
        ReDim JZDataBuf(0)
        If InitValue(0) = "HGM7110-DC" Then
            If ModConfig(495) = 2 Or ModConfig(495) = 15 Then
                ' Example: target 100.0 gives 1000; with stored coefficient 1000 and reading 1050
                ' the result is about 952, inside the window.
                JZDataBuf(0) = NumericUpDown13.Value * 10 * RXishu.SensorR(3) / (Math.Abs(RValue.SensorD(3) - 1) + 1)
                If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ComCmd.WriteJZData = 45 + CompanyJZAddr  'A368
            Else
                JZDataBuf(0) = Cuint16(Cint16(NumericUpDown13.Value * 10) - Cint16(RValue.SensorD(3)) + Cint16(RXishu.SensorD(3)))
                If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ComCmd.WriteJZData = 38 + CompanyJZAddr  'A313 进气温度
            End If
        Else
            JZDataBuf(0) = Cuint16(Cint16(NumericUpDown13.Value * 10) - Cint16(RValue.SensorD(3)) + Cint16(RXishu.SensorD(3)))
            If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                Exit Sub
            End If
            ComCmd.WriteJZData = 38 + CompanyJZAddr  'A313 进气温度
        End If

    End Sub

    ''' <summary>
    ''' Index 4 variant. Entry 538 decides the mode, NumericUpDown14 supplies the target, and the
    ''' write goes to 46 or 39.
    ''' </summary>
    Private Sub Button45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button45.Click
        ReDim JZDataBuf(0)
        If InitValue(0) = "HGM7110-DC" Then
            If ModConfig(538) = 2 Or ModConfig(538) = 15 Then
                JZDataBuf(0) = NumericUpDown14.Value * 10 * RXishu.SensorR(4) / (Math.Abs(RValue.SensorD(4) - 1) + 1)
                If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ComCmd.WriteJZData = 46 + CompanyJZAddr  'A369
            Else
                JZDataBuf(0) = Cuint16(Cint16(NumericUpDown14.Value * 10) - Cint16(RValue.SensorD(4)) + Cint16(RXishu.SensorD(4)))
                If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                    MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                    Exit Sub
                End If
                ComCmd.WriteJZData = 39 + CompanyJZAddr  'A314 大气压力
            End If
        Else
            ' This offset branch is the only path for models other than the tested one. Its result
            ' must pass the same 200 and 65336 bounds before offset 39 is written.
            JZDataBuf(0) = Cuint16(Cint16(NumericUpDown14.Value * 10) - Cint16(RValue.SensorD(4)) + Cint16(RXishu.SensorD(4)))
            If JZDataBuf(0) < 65336 And JZDataBuf(0) > 200 Then
                MsgBox(Info(ParaSet.info_Text.误差太大_不能写入), MsgBoxStyle.Information, Info(ParaSet.info_Text.提示))
                Exit Sub
            End If
            ComCmd.WriteJZData = 39 + CompanyJZAddr  'A314 大气压力
        End If

    End Sub

End Class
