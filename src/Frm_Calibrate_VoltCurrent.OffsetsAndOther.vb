' Calibration handlers on this form turn a value the operator types in, together with the last
' reading, into correction words. Each handler rebuilds the shared buffer JZDataBuf, range-checks
' it, and on success sets ComCmd.WriteJZData to an offset added to CompanyJZAddr. On failure a
' message box is shown and WriteJZData is left as it was, but the rejected words stay in
' JZDataBuf. Gain handlers scale a stored factor from RXishu by the ratio of the entered value to
' the reading in RValue, so both must be filled before any button is used. The sensor handler
' works with offset differences instead, and two handlers write fixed values.
Partial Public Class Frm_Calibrate_VoltCurrent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds readings per channel group, read through the field RValue. The arrays are not sized
    ''' here and must already be allocated up to the highest index a handler reads: 5 for MainVolt
    ''' and GenVolt, 4 for SensorD and 2 for Other.
    ''' </summary>
    Public Structure ReadValue
        Dim MainVolt() As UInt16
        Dim GenVolt() As UInt16

        Dim Current() As UInt16

        Dim PFM() As UInt16
        Dim PFG() As UInt16

        Dim SensorR() As UInt16
        Dim SensorD() As UInt16

        Dim Pile() As UInt16
        Dim Other() As UInt16
    End Structure

    ''' <summary>
    ''' Holds stored calibration words with the same layout as ReadValue, read through the field
    ''' RXishu. The handlers pair each element with the ReadValue element at the same index.
    ''' </summary>
    Public Structure ReadXishu
        Dim MainVolt() As UInt16
        Dim GenVolt() As UInt16

        Dim Current() As UInt16

        Dim PFM() As UInt16
        Dim PFG() As UInt16

        Dim SensorR() As UInt16
        Dim SensorD() As UInt16

        Dim Pile() As UInt16
        Dim Other() As UInt16
    End Structure
    ''' <summary>
    ''' Inputs for the volt rows: 16 to 18 feed MainVolt indices 3 to 5, and 21 to 23 feed GenVolt
    ''' indices 3 to 5.
    ''' </summary>
    Friend WithEvents NumericUpDown18 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown17 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown16 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown21 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown22 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown23 As System.Windows.Forms.NumericUpDown

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' ReDim without Preserve makes a new one-element buffer, so words left by an earlier
        ' handler are dropped.
        ReDim JZDataBuf(0)
        ' The new word is the factor times entered over read. The denominator equals the reading
        ' when it is 1 or more and is 2 for a reading of 0, so it is never zero. Example: entered
        ' 220, factor 1000 and reading 215 give about 1023.
        JZDataBuf(0) = NumericUpDown16.Value * RXishu.MainVolt(3) / (Math.Abs(RValue.MainVolt(3) - 1) + 1)
        ' Only results from 700 to 1300 inclusive are handed on. Using the example above, 1023
        ' passes, while entered 220 with reading 150 gives about 1467 and is refused.
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ' The offset picks the word this value goes to: 1 to 3 for the MainVolt rows and 4 to
            ' 6 for the GenVolt rows.
            ComCmd.WriteJZData = 1 + CompanyJZAddr
        End If
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        ReDim JZDataBuf(0)
        ' Same calculation as Button17, for MainVolt index 4 at offset 2.
        JZDataBuf(0) = NumericUpDown17.Value * RXishu.MainVolt(4) / (Math.Abs(RValue.MainVolt(4) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 2 + CompanyJZAddr
        End If
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown18.Value * RXishu.MainVolt(5) / (Math.Abs(RValue.MainVolt(5) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 3 + CompanyJZAddr
        End If
    End Sub

    Private Sub Button46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button46.Click
        ReDim JZDataBuf(0)
        ' Same calculation as the MainVolt rows, for GenVolt index 3 at offset 4.
        JZDataBuf(0) = NumericUpDown21.Value * RXishu.GenVolt(3) / (Math.Abs(RValue.GenVolt(3) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 4 + CompanyJZAddr
        End If
    End Sub

    Private Sub Button47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button47.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown22.Value * RXishu.GenVolt(4) / (Math.Abs(RValue.GenVolt(4) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 5 + CompanyJZAddr
        End If
    End Sub

    Private Sub Button48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button48.Click
        ReDim JZDataBuf(0)
        JZDataBuf(0) = NumericUpDown23.Value * RXishu.GenVolt(5) / (Math.Abs(RValue.GenVolt(5) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 6 + CompanyJZAddr
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ControlTypeFlag = True
    End Sub

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        ' Five zero words go to offset 35, the same block Button27 fills. No range check is made.
        ReDim JZDataBuf(4)
        JZDataBuf(0) = &H0
        JZDataBuf(1) = &H0
        JZDataBuf(2) = &H0
        JZDataBuf(3) = &H0
        JZDataBuf(4) = &H0
        ComCmd.WriteJZData = 35 + CompanyJZAddr
    End Sub

    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        ReDim JZDataBuf(4)
        ' Entered value times 10, minus the reading, plus the stored offset. Example: 25.3 gives
        ' 253, and 253 - 250 + 5 = 8.
        JZDataBuf(0) = (Cint16(NumericUpDown20.Value * 10) - Cint16(RValue.SensorD(0)) + Cint16(RXishu.SensorD(0))).Cuint16
        JZDataBuf(1) = (Cint16(NumericUpDown11.Value * 10) - Cint16(RValue.SensorD(1)) + Cint16(RXishu.SensorD(1))).Cuint16
        JZDataBuf(2) = (Cint16(NumericUpDown10.Value * 10) - Cint16(RValue.SensorD(2)) + Cint16(RXishu.SensorD(2))).Cuint16
        JZDataBuf(3) = (Cint16(NumericUpDown13.Value * 10) - Cint16(RValue.SensorD(3)) + Cint16(RXishu.SensorD(3))).Cuint16
        JZDataBuf(4) = (Cint16(NumericUpDown14.Value * 10) - Cint16(RValue.SensorD(4)) + Cint16(RXishu.SensorD(4))).Cuint16
        ' &HC8 is 200 and &HFF38 is the 16-bit pattern of -200, so a word is refused only if it
        ' lies strictly between them. If the word is taken as signed, -200 to 200 passes. A single
        ' failing word blocks all five.
        If (JZDataBuf(0) < &HFF38 And JZDataBuf(0) > &HC8) Or _
        (JZDataBuf(1) < &HFF38 And JZDataBuf(1) > &HC8) Or _
         (JZDataBuf(2) < &HFF38 And JZDataBuf(2) > &HC8) Or _
         (JZDataBuf(3) < &HFF38 And JZDataBuf(3) > &HC8) Or _
         (JZDataBuf(4) < &HFF38 And JZDataBuf(4) > &HC8) Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 35 + CompanyJZAddr
        End If
    End Sub

    Private Sub Button54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button54.Click
        ReDim JZDataBuf(3)
        ' Writes 1000 to each of four words starting at offset 1, with no range check.
        JZDataBuf(0) = 1000
        JZDataBuf(1) = 1000
        JZDataBuf(2) = 1000
        JZDataBuf(3) = 1000
        ComCmd.WriteJZData = 1 + CompanyJZAddr
    End Sub

    Private Sub Button53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button53.Click
        ReDim JZDataBuf(3)
        ' Each input is scaled as its own button scales it (Button49 to Button51), to the unit of
        ' the reading shown beside it. The fourth word, offset 4, writes back the stored factor.
        JZDataBuf(0) = NumericUpDown24.Value * RXishu.Other(0) / (Math.Abs(RValue.Other(0) - 1) + 1)
        JZDataBuf(1) = NumericUpDown25.Value * 100 * RXishu.Other(1) / (Math.Abs(RValue.Other(1) - 1) + 1)
        JZDataBuf(2) = NumericUpDown26.Value * 100 * RXishu.Other(2) / (Math.Abs(RValue.Other(2) - 1) + 1)
        JZDataBuf(3) = JZSJData(4)
        ' All four words, including the stored factor copied from JZSJData(4), must lie within 700
        ' to 1300. Otherwise none of them are handed on.
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Or JZDataBuf(1) < 700 Or JZDataBuf(1) > 1300 Or _
            JZDataBuf(2) < 700 Or JZDataBuf(2) > 1300 Or JZDataBuf(3) < 700 Or JZDataBuf(3) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 1 + CompanyJZAddr
        End If
    End Sub

    Private Sub Button49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button49.Click
        ReDim JZDataBuf(0)
        ' Other(0) is used without the factor of 100 that Button50 and Button51 apply.
        JZDataBuf(0) = NumericUpDown24.Value * RXishu.Other(0) / (Math.Abs(RValue.Other(0) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 1 + CompanyJZAddr
        End If
    End Sub

    Private Sub Button50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button50.Click
        ReDim JZDataBuf(0)
        ' The entered value is multiplied by 100 before the ratio is taken. Example: 1.5 with
        ' factor 1000 and reading 150 gives 1000.
        JZDataBuf(0) = NumericUpDown25.Value * 100 * RXishu.Other(1) / (Math.Abs(RValue.Other(1) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 2 + CompanyJZAddr
        End If
    End Sub

    Private Sub Button51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button51.Click
        ReDim JZDataBuf(0)
        ' Same calculation as Button50, for Other index 2 at offset 3.
        JZDataBuf(0) = NumericUpDown26.Value * 100 * RXishu.Other(2) / (Math.Abs(RValue.Other(2) - 1) + 1)
        If JZDataBuf(0) < 700 Or JZDataBuf(0) > 1300 Then
            MsgBox(ParaSet.info_Text.误差太大_不能写入.Info, MsgBoxStyle.Information, ParaSet.info_Text.提示.Info)
        Else
            ComCmd.WriteJZData = 3 + CompanyJZAddr
        End If
    End Sub
End Class
