' Runs a calibration form that turns on periodic work while it is open and turns it off when it
' closes. Loading enables Timer1 and sets ComCmd.ReadJZData, copies two ModConfig entries into
' MainsACSystem and GensACSystem, and reallocates every array in RValue and RXishu. Closing clears
' the same timer and flag, so the two handlers bracket the form's lifetime. When the first
' InitValue entry matches one model string, three group boxes are hidden.
Partial Public Class Frm_Calibrate_VoltCurrent
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown19 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown15 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown14 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown13 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown10 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents Button44 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown11 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown20 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown24 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown26 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button49 As System.Windows.Forms.Button
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Button51 As System.Windows.Forms.Button
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Button50 As System.Windows.Forms.Button
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown25 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Button54 As System.Windows.Forms.Button
    Friend WithEvents Button53 As System.Windows.Forms.Button

    ''' <summary>
    ''' Undoes the two switches set in LoadData, so the timer stops firing and the read flag does
    ''' not stay set after the form is gone.
    ''' </summary>
    Private Sub Frm_Calibrate_VoltCurrent_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Enabled = False
        ComCmd.ReadJZData = False
    End Sub

    ''' <summary>
    ''' LoadData runs first, so the timer and read flag are active and the arrays exist even when
    ''' the group boxes are then hidden.
    ''' </summary>
    Private Sub Frm_Calibrate_VoltCurrent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
        ' The comparison is an exact string match, so any other value in InitValue(0), including
        ' one that differs only in spacing, leaves all three group boxes visible.
        If InitValue(0) = "HGM7110-DC" Then
            GroupBox2.Visible = False
            GroupBox3.Visible = False
            GroupBox4.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shared setup for the form: starts polling and prepares fresh storage, and must run before
    ''' anything reads RValue or RXishu.
    ''' </summary>
    Private Sub LoadData()
        Timer1.Enabled = True
        ComCmd.ReadJZData = True
        ' Index 0 and index 77 of ModConfig are read as they stand here; the values are copied, so
        ' later changes to ModConfig are not seen until LoadData runs again.
        MainsACSystem = ModConfig(0)
        GensACSystem = ModConfig(77)
        ' ReDim without Preserve replaces each array with a new zero-filled one, so values from an
        ' earlier opening are discarded. The bounds are upper indexes: MainVolt(5) gives six
        ' elements, 0 to 5.
        ReDim RValue.MainVolt(5), RValue.GenVolt(5), RValue.Current(3), RValue.PFM(5), RValue.PFG(5), _
              RValue.SensorR(2), RValue.SensorD(6), RValue.Pile(3), RValue.Other(2)
        ' These bounds mostly match RValue, but SensorR and SensorD are larger here: SensorR has
        ' five elements against three, and SensorD has eight against seven. Code that pairs the
        ' two by index must stay within the shorter one.
        ReDim RXishu.MainVolt(5), RXishu.GenVolt(5), RXishu.Current(3), RXishu.PFM(5), RXishu.PFG(5), _
              RXishu.SensorR(4), RXishu.SensorD(7), RXishu.Pile(3), RXishu.Other(2)
    End Sub
End Class
