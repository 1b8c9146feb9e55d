<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Calibrate_VoltCurrent
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' One group box for each thing calibrated: a row holds the reading, the reference to enter and
    ''' the button that writes that factor; the group's last buttons write all rows or reset them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Panel1 = New Panel
        Me.FlowLayoutPanel1 = New FlowLayoutPanel
        Me.GroupBox2 = New GroupBox
        Me.Label2 = New Label
        Me.NumericUpDown1 = New NumericUpDown
        Me.Button1 = New Button
        Me.Label3 = New Label
        Me.NumericUpDown2 = New NumericUpDown
        Me.Button2 = New Button
        Me.Label5 = New Label
        Me.NumericUpDown3 = New NumericUpDown
        Me.Button3 = New Button
        Me.Label33 = New Label
        Me.NumericUpDown16 = New NumericUpDown
        Me.Button17 = New Button
        Me.Label35 = New Label
        Me.NumericUpDown17 = New NumericUpDown
        Me.Button18 = New Button
        Me.Label39 = New Label
        Me.NumericUpDown18 = New NumericUpDown
        Me.Button25 = New Button
        Me.Button20 = New Button
        Me.Button28 = New Button
        Me.GroupBox3 = New GroupBox
        Me.Label11 = New Label
        Me.NumericUpDown6 = New NumericUpDown
        Me.Button6 = New Button
        Me.Label9 = New Label
        Me.NumericUpDown5 = New NumericUpDown
        Me.Button5 = New Button
        Me.Label7 = New Label
        Me.NumericUpDown4 = New NumericUpDown
        Me.Button4 = New Button
        Me.Label41 = New Label
        Me.NumericUpDown21 = New NumericUpDown
        Me.Button46 = New Button
        Me.Label43 = New Label
        Me.NumericUpDown22 = New NumericUpDown
        Me.Button47 = New Button
        Me.Label50 = New Label
        Me.NumericUpDown23 = New NumericUpDown
        Me.Button48 = New Button
        Me.Button21 = New Button
        Me.Button29 = New Button
        Me.GroupBox4 = New GroupBox
        Me.Label18 = New Label
        Me.Label17 = New Label
        Me.NumericUpDown9 = New NumericUpDown
        Me.Button9 = New Button
        Me.Label16 = New Label
        Me.Label15 = New Label
        Me.NumericUpDown8 = New NumericUpDown
        Me.Button8 = New Button
        Me.Label13 = New Label
        Me.NumericUpDown7 = New NumericUpDown
        Me.Button7 = New Button
        Me.Label63 = New Label
        Me.Button22 = New Button
        Me.Button30 = New Button
        Me.GroupBox6 = New GroupBox
        Me.Label30 = New Label
        Me.Label29 = New Label
        Me.NumericUpDown15 = New NumericUpDown
        Me.Button15 = New Button
        Me.Label38 = New Label
        Me.Label37 = New Label
        Me.NumericUpDown19 = New NumericUpDown
        Me.Button19 = New Button
        Me.Button24 = New Button
        Me.Button32 = New Button
        Me.GroupBox7 = New GroupBox
        Me.Label48 = New Label
        Me.Label47 = New Label
        Me.NumericUpDown20 = New NumericUpDown
        Me.Button26 = New Button
        Me.Label22 = New Label
        Me.Label21 = New Label
        Me.NumericUpDown11 = New NumericUpDown
        Me.Button11 = New Button
        Me.Label20 = New Label
        Me.Label19 = New Label
        Me.NumericUpDown10 = New NumericUpDown
        Me.Button10 = New Button
        Me.Label64 = New Label
        Me.Label65 = New Label
        Me.NumericUpDown13 = New NumericUpDown
        Me.Button44 = New Button
        Me.Label67 = New Label
        Me.Label68 = New Label
        Me.NumericUpDown14 = New NumericUpDown
        Me.Button45 = New Button
        Me.Button27 = New Button
        Me.Button33 = New Button
        Me.GroupBox9 = New GroupBox
        Me.Label31 = New Label
        Me.Label90 = New Label
        Me.NumericUpDown24 = New NumericUpDown
        Me.Button49 = New Button
        Me.Label52 = New Label
        Me.Label91 = New Label
        Me.NumericUpDown25 = New NumericUpDown
        Me.Button50 = New Button
        Me.Label69 = New Label
        Me.Label92 = New Label
        Me.NumericUpDown26 = New NumericUpDown
        Me.Button51 = New Button
        Me.Button53 = New Button
        Me.Button54 = New Button
        Me.Button43 = New Button
        Me.Timer1 = New Timer(Me.components)
        Me.SuspendLayout()
        Me.Panel1.Size = New Size(1020, 560)
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.FlowLayoutPanel1.Dock = DockStyle.Fill
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox2)
        Me.GroupBox2.Text = "市电电压 Mains Voltage"
        Me.GroupBox2.Size = New Size(330, 252)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.Label2.SetBounds(50, 24, 70, 20)
        Me.Label2.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.NumericUpDown1.SetBounds(125, 22, 90, 22)
        Me.NumericUpDown1.Minimum = 0
        Me.NumericUpDown1.Maximum = 1000
        Me.NumericUpDown1.DecimalPlaces = 0
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.Button1.SetBounds(220, 21, 100, 24)
        Me.Button1.Text = "Ua"
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.Label3.SetBounds(50, 52, 70, 20)
        Me.Label3.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox2.Controls.Add(Me.NumericUpDown2)
        Me.NumericUpDown2.SetBounds(125, 50, 90, 22)
        Me.NumericUpDown2.Minimum = 0
        Me.NumericUpDown2.Maximum = 1000
        Me.NumericUpDown2.DecimalPlaces = 0
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.Button2.SetBounds(220, 49, 100, 24)
        Me.Button2.Text = "Ub"
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.Label5.SetBounds(50, 80, 70, 20)
        Me.Label5.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox2.Controls.Add(Me.NumericUpDown3)
        Me.NumericUpDown3.SetBounds(125, 78, 90, 22)
        Me.NumericUpDown3.Minimum = 0
        Me.NumericUpDown3.Maximum = 1000
        Me.NumericUpDown3.DecimalPlaces = 0
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.Button3.SetBounds(220, 77, 100, 24)
        Me.Button3.Text = "Uc"
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.Label33.SetBounds(50, 108, 70, 20)
        Me.Label33.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox2.Controls.Add(Me.NumericUpDown16)
        Me.NumericUpDown16.SetBounds(125, 106, 90, 22)
        Me.NumericUpDown16.Minimum = 0
        Me.NumericUpDown16.Maximum = 1000
        Me.NumericUpDown16.DecimalPlaces = 0
        Me.GroupBox2.Controls.Add(Me.Button17)
        Me.Button17.SetBounds(220, 105, 100, 24)
        Me.Button17.Text = "Uab"
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.Label35.SetBounds(50, 136, 70, 20)
        Me.Label35.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox2.Controls.Add(Me.NumericUpDown17)
        Me.NumericUpDown17.SetBounds(125, 134, 90, 22)
        Me.NumericUpDown17.Minimum = 0
        Me.NumericUpDown17.Maximum = 1000
        Me.NumericUpDown17.DecimalPlaces = 0
        Me.GroupBox2.Controls.Add(Me.Button18)
        Me.Button18.SetBounds(220, 133, 100, 24)
        Me.Button18.Text = "Ubc"
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.Label39.SetBounds(50, 164, 70, 20)
        Me.Label39.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox2.Controls.Add(Me.NumericUpDown18)
        Me.NumericUpDown18.SetBounds(125, 162, 90, 22)
        Me.NumericUpDown18.Minimum = 0
        Me.NumericUpDown18.Maximum = 1000
        Me.NumericUpDown18.DecimalPlaces = 0
        Me.GroupBox2.Controls.Add(Me.Button25)
        Me.Button25.SetBounds(220, 161, 100, 24)
        Me.Button25.Text = "Uca"
        Me.GroupBox2.Controls.Add(Me.Button20)
        Me.Button20.SetBounds(8, 194, 100, 26)
        Me.Button20.Text = "全部 All"
        Me.GroupBox2.Controls.Add(Me.Button28)
        Me.Button28.SetBounds(114, 194, 100, 26)
        Me.Button28.Text = "复位 Reset"
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox3)
        Me.GroupBox3.Text = "发电电压 Gens Voltage"
        Me.GroupBox3.Size = New Size(330, 252)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.Label11.SetBounds(50, 24, 70, 20)
        Me.Label11.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox3.Controls.Add(Me.NumericUpDown6)
        Me.NumericUpDown6.SetBounds(125, 22, 90, 22)
        Me.NumericUpDown6.Minimum = 0
        Me.NumericUpDown6.Maximum = 1000
        Me.NumericUpDown6.DecimalPlaces = 0
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.Button6.SetBounds(220, 21, 100, 24)
        Me.Button6.Text = "Ua"
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.Label9.SetBounds(50, 52, 70, 20)
        Me.Label9.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox3.Controls.Add(Me.NumericUpDown5)
        Me.NumericUpDown5.SetBounds(125, 50, 90, 22)
        Me.NumericUpDown5.Minimum = 0
        Me.NumericUpDown5.Maximum = 1000
        Me.NumericUpDown5.DecimalPlaces = 0
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.Button5.SetBounds(220, 49, 100, 24)
        Me.Button5.Text = "Ub"
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.Label7.SetBounds(50, 80, 70, 20)
        Me.Label7.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox3.Controls.Add(Me.NumericUpDown4)
        Me.NumericUpDown4.SetBounds(125, 78, 90, 22)
        Me.NumericUpDown4.Minimum = 0
        Me.NumericUpDown4.Maximum = 1000
        Me.NumericUpDown4.DecimalPlaces = 0
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.Button4.SetBounds(220, 77, 100, 24)
        Me.Button4.Text = "Uc"
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.Label41.SetBounds(50, 108, 70, 20)
        Me.Label41.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox3.Controls.Add(Me.NumericUpDown21)
        Me.NumericUpDown21.SetBounds(125, 106, 90, 22)
        Me.NumericUpDown21.Minimum = 0
        Me.NumericUpDown21.Maximum = 1000
        Me.NumericUpDown21.DecimalPlaces = 0
        Me.GroupBox3.Controls.Add(Me.Button46)
        Me.Button46.SetBounds(220, 105, 100, 24)
        Me.Button46.Text = "Uab"
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.Label43.SetBounds(50, 136, 70, 20)
        Me.Label43.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox3.Controls.Add(Me.NumericUpDown22)
        Me.NumericUpDown22.SetBounds(125, 134, 90, 22)
        Me.NumericUpDown22.Minimum = 0
        Me.NumericUpDown22.Maximum = 1000
        Me.NumericUpDown22.DecimalPlaces = 0
        Me.GroupBox3.Controls.Add(Me.Button47)
        Me.Button47.SetBounds(220, 133, 100, 24)
        Me.Button47.Text = "Ubc"
        Me.GroupBox3.Controls.Add(Me.Label50)
        Me.Label50.SetBounds(50, 164, 70, 20)
        Me.Label50.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox3.Controls.Add(Me.NumericUpDown23)
        Me.NumericUpDown23.SetBounds(125, 162, 90, 22)
        Me.NumericUpDown23.Minimum = 0
        Me.NumericUpDown23.Maximum = 1000
        Me.NumericUpDown23.DecimalPlaces = 0
        Me.GroupBox3.Controls.Add(Me.Button48)
        Me.Button48.SetBounds(220, 161, 100, 24)
        Me.Button48.Text = "Uca"
        Me.GroupBox3.Controls.Add(Me.Button21)
        Me.Button21.SetBounds(8, 194, 100, 26)
        Me.Button21.Text = "全部 All"
        Me.GroupBox3.Controls.Add(Me.Button29)
        Me.Button29.SetBounds(114, 194, 100, 26)
        Me.Button29.Text = "复位 Reset"
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox4)
        Me.GroupBox4.Text = "电流 Current (A)"
        Me.GroupBox4.Size = New Size(330, 196)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.Label18.SetBounds(8, 25, 40, 20)
        Me.Label18.Text = "Ia"
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.Label17.SetBounds(50, 24, 70, 20)
        Me.Label17.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox4.Controls.Add(Me.NumericUpDown9)
        Me.NumericUpDown9.SetBounds(125, 22, 90, 22)
        Me.NumericUpDown9.Minimum = 0
        Me.NumericUpDown9.Maximum = 6000
        Me.NumericUpDown9.DecimalPlaces = 1
        Me.GroupBox4.Controls.Add(Me.Button9)
        Me.Button9.SetBounds(220, 21, 100, 24)
        Me.Button9.Text = "写入 Write Ia"
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.Label16.SetBounds(8, 53, 40, 20)
        Me.Label16.Text = "Ib"
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.Label15.SetBounds(50, 52, 70, 20)
        Me.Label15.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox4.Controls.Add(Me.NumericUpDown8)
        Me.NumericUpDown8.SetBounds(125, 50, 90, 22)
        Me.NumericUpDown8.Minimum = 0
        Me.NumericUpDown8.Maximum = 6000
        Me.NumericUpDown8.DecimalPlaces = 1
        Me.GroupBox4.Controls.Add(Me.Button8)
        Me.Button8.SetBounds(220, 49, 100, 24)
        Me.Button8.Text = "写入 Write Ib"
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.Label13.SetBounds(50, 80, 70, 20)
        Me.Label13.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox4.Controls.Add(Me.NumericUpDown7)
        Me.NumericUpDown7.SetBounds(125, 78, 90, 22)
        Me.NumericUpDown7.Minimum = 0
        Me.NumericUpDown7.Maximum = 6000
        Me.NumericUpDown7.DecimalPlaces = 1
        Me.GroupBox4.Controls.Add(Me.Button7)
        Me.Button7.SetBounds(220, 77, 100, 24)
        Me.Button7.Text = "Ic"
        Me.GroupBox4.Controls.Add(Me.Label63)
        Me.Label63.SetBounds(50, 108, 70, 20)
        Me.Label63.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox4.Controls.Add(Me.Button22)
        Me.Button22.SetBounds(8, 138, 100, 26)
        Me.Button22.Text = "全部 All"
        Me.GroupBox4.Controls.Add(Me.Button30)
        Me.Button30.SetBounds(114, 138, 100, 26)
        Me.Button30.Text = "复位 Reset"
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox6)
        Me.GroupBox6.Text = "传感器 Sensors"
        Me.GroupBox6.Size = New Size(330, 140)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.Label30.SetBounds(8, 25, 40, 20)
        Me.Label30.Text = "1"
        Me.GroupBox6.Controls.Add(Me.Label29)
        Me.Label29.SetBounds(50, 24, 70, 20)
        Me.Label29.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox6.Controls.Add(Me.NumericUpDown15)
        Me.NumericUpDown15.SetBounds(125, 22, 90, 22)
        Me.NumericUpDown15.Minimum = 0
        Me.NumericUpDown15.Maximum = 1000
        Me.NumericUpDown15.DecimalPlaces = 1
        Me.GroupBox6.Controls.Add(Me.Button15)
        Me.Button15.SetBounds(220, 21, 100, 24)
        Me.Button15.Text = "写入 Write 1"
        Me.GroupBox6.Controls.Add(Me.Label38)
        Me.Label38.SetBounds(8, 53, 40, 20)
        Me.Label38.Text = "2"
        Me.GroupBox6.Controls.Add(Me.Label37)
        Me.Label37.SetBounds(50, 52, 70, 20)
        Me.Label37.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox6.Controls.Add(Me.NumericUpDown19)
        Me.NumericUpDown19.SetBounds(125, 50, 90, 22)
        Me.NumericUpDown19.Minimum = 0
        Me.NumericUpDown19.Maximum = 1000
        Me.NumericUpDown19.DecimalPlaces = 1
        Me.GroupBox6.Controls.Add(Me.Button19)
        Me.Button19.SetBounds(220, 49, 100, 24)
        Me.Button19.Text = "写入 Write 2"
        Me.GroupBox6.Controls.Add(Me.Button24)
        Me.Button24.SetBounds(8, 82, 100, 26)
        Me.Button24.Text = "全部 All"
        Me.GroupBox6.Controls.Add(Me.Button32)
        Me.Button32.SetBounds(114, 82, 100, 26)
        Me.Button32.Text = "复位 Reset"
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox7)
        Me.GroupBox7.Text = "传感器偏移 Sensor Offsets"
        Me.GroupBox7.Size = New Size(330, 224)
        Me.GroupBox7.Controls.Add(Me.Label48)
        Me.Label48.SetBounds(8, 25, 40, 20)
        Me.Label48.Text = "1"
        Me.GroupBox7.Controls.Add(Me.Label47)
        Me.Label47.SetBounds(50, 24, 70, 20)
        Me.Label47.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox7.Controls.Add(Me.NumericUpDown20)
        Me.NumericUpDown20.SetBounds(125, 22, 90, 22)
        Me.NumericUpDown20.Minimum = 0
        Me.NumericUpDown20.Maximum = 1000
        Me.NumericUpDown20.DecimalPlaces = 1
        Me.GroupBox7.Controls.Add(Me.Button26)
        Me.Button26.SetBounds(220, 21, 100, 24)
        Me.Button26.Text = "写入 Write 1"
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.Label22.SetBounds(8, 53, 40, 20)
        Me.Label22.Text = "2"
        Me.GroupBox7.Controls.Add(Me.Label21)
        Me.Label21.SetBounds(50, 52, 70, 20)
        Me.Label21.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox7.Controls.Add(Me.NumericUpDown11)
        Me.NumericUpDown11.SetBounds(125, 50, 90, 22)
        Me.NumericUpDown11.Minimum = 0
        Me.NumericUpDown11.Maximum = 1000
        Me.NumericUpDown11.DecimalPlaces = 1
        Me.GroupBox7.Controls.Add(Me.Button11)
        Me.Button11.SetBounds(220, 49, 100, 24)
        Me.Button11.Text = "写入 Write 2"
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.Label20.SetBounds(8, 81, 40, 20)
        Me.Label20.Text = "3"
        Me.GroupBox7.Controls.Add(Me.Label19)
        Me.Label19.SetBounds(50, 80, 70, 20)
        Me.Label19.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox7.Controls.Add(Me.NumericUpDown10)
        Me.NumericUpDown10.SetBounds(125, 78, 90, 22)
        Me.NumericUpDown10.Minimum = 0
        Me.NumericUpDown10.Maximum = 1000
        Me.NumericUpDown10.DecimalPlaces = 1
        Me.GroupBox7.Controls.Add(Me.Button10)
        Me.Button10.SetBounds(220, 77, 100, 24)
        Me.Button10.Text = "写入 Write 3"
        Me.GroupBox7.Controls.Add(Me.Label64)
        Me.Label64.SetBounds(8, 109, 40, 20)
        Me.Label64.Text = "4"
        Me.GroupBox7.Controls.Add(Me.Label65)
        Me.Label65.SetBounds(50, 108, 70, 20)
        Me.Label65.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox7.Controls.Add(Me.NumericUpDown13)
        Me.NumericUpDown13.SetBounds(125, 106, 90, 22)
        Me.NumericUpDown13.Minimum = 0
        Me.NumericUpDown13.Maximum = 1000
        Me.NumericUpDown13.DecimalPlaces = 1
        Me.GroupBox7.Controls.Add(Me.Button44)
        Me.Button44.SetBounds(220, 105, 100, 24)
        Me.Button44.Text = "写入 Write 4"
        Me.GroupBox7.Controls.Add(Me.Label67)
        Me.Label67.SetBounds(8, 137, 40, 20)
        Me.Label67.Text = "5"
        Me.GroupBox7.Controls.Add(Me.Label68)
        Me.Label68.SetBounds(50, 136, 70, 20)
        Me.Label68.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox7.Controls.Add(Me.NumericUpDown14)
        Me.NumericUpDown14.SetBounds(125, 134, 90, 22)
        Me.NumericUpDown14.Minimum = 0
        Me.NumericUpDown14.Maximum = 1000
        Me.NumericUpDown14.DecimalPlaces = 1
        Me.GroupBox7.Controls.Add(Me.Button45)
        Me.Button45.SetBounds(220, 133, 100, 24)
        Me.Button45.Text = "写入 Write 5"
        Me.GroupBox7.Controls.Add(Me.Button27)
        Me.Button27.SetBounds(8, 166, 100, 26)
        Me.Button27.Text = "全部 All"
        Me.GroupBox7.Controls.Add(Me.Button33)
        Me.Button33.SetBounds(114, 166, 100, 26)
        Me.Button33.Text = "复位 Reset"
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox9)
        Me.GroupBox9.Text = "其它 Other"
        Me.GroupBox9.Size = New Size(330, 168)
        Me.GroupBox9.Controls.Add(Me.Label31)
        Me.Label31.SetBounds(8, 25, 40, 20)
        Me.Label31.Text = "1"
        Me.GroupBox9.Controls.Add(Me.Label90)
        Me.Label90.SetBounds(50, 24, 70, 20)
        Me.Label90.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox9.Controls.Add(Me.NumericUpDown24)
        Me.NumericUpDown24.SetBounds(125, 22, 90, 22)
        Me.NumericUpDown24.Minimum = 0
        Me.NumericUpDown24.Maximum = 1000
        Me.NumericUpDown24.DecimalPlaces = 1
        Me.GroupBox9.Controls.Add(Me.Button49)
        Me.Button49.SetBounds(220, 21, 100, 24)
        Me.Button49.Text = "写入 Write 1"
        Me.GroupBox9.Controls.Add(Me.Label52)
        Me.Label52.SetBounds(8, 53, 40, 20)
        Me.Label52.Text = "2"
        Me.GroupBox9.Controls.Add(Me.Label91)
        Me.Label91.SetBounds(50, 52, 70, 20)
        Me.Label91.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox9.Controls.Add(Me.NumericUpDown25)
        Me.NumericUpDown25.SetBounds(125, 50, 90, 22)
        Me.NumericUpDown25.Minimum = 0
        Me.NumericUpDown25.Maximum = 1000
        Me.NumericUpDown25.DecimalPlaces = 1
        Me.GroupBox9.Controls.Add(Me.Button50)
        Me.Button50.SetBounds(220, 49, 100, 24)
        Me.Button50.Text = "写入 Write 2"
        Me.GroupBox9.Controls.Add(Me.Label69)
        Me.Label69.SetBounds(8, 81, 40, 20)
        Me.Label69.Text = "3"
        Me.GroupBox9.Controls.Add(Me.Label92)
        Me.Label92.SetBounds(50, 80, 70, 20)
        Me.Label92.BorderStyle = BorderStyle.Fixed3D
        Me.GroupBox9.Controls.Add(Me.NumericUpDown26)
        Me.NumericUpDown26.SetBounds(125, 78, 90, 22)
        Me.NumericUpDown26.Minimum = 0
        Me.NumericUpDown26.Maximum = 1000
        Me.NumericUpDown26.DecimalPlaces = 1
        Me.GroupBox9.Controls.Add(Me.Button51)
        Me.Button51.SetBounds(220, 77, 100, 24)
        Me.Button51.Text = "写入 Write 3"
        Me.GroupBox9.Controls.Add(Me.Button53)
        Me.Button53.SetBounds(8, 110, 100, 26)
        Me.Button53.Text = "全部 All"
        Me.GroupBox9.Controls.Add(Me.Button54)
        Me.Button54.SetBounds(114, 110, 100, 26)
        Me.Button54.Text = "复位 Reset"
        Me.GroupBox9.Controls.Add(Me.Button43)
        Me.Button43.SetBounds(220, 110, 100, 26)
        Me.Button43.Text = ""
        Me.Button43.Visible = False
        Me.Timer1.Interval = 500
        Me.Button44.Visible = False
        Me.Button45.Visible = False
        Me.Label64.Visible = False
        Me.Label65.Visible = False
        Me.NumericUpDown13.Visible = False
        Me.Label67.Visible = False
        Me.Label68.Visible = False
        Me.NumericUpDown14.Visible = False
        Me.ClientSize = New Size(1020, 560)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Frm_Calibrate_VoltCurrent"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Button1 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents Button2 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents NumericUpDown3 As NumericUpDown
    Friend WithEvents Button3 As Button
    Friend WithEvents Label33 As Label
    Friend WithEvents Button17 As Button
    Friend WithEvents Label35 As Label
    Friend WithEvents Button18 As Button
    Friend WithEvents Label39 As Label
    Friend WithEvents Button25 As Button
    Friend WithEvents Button20 As Button
    Friend WithEvents Button28 As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label11 As Label
    Friend WithEvents NumericUpDown6 As NumericUpDown
    Friend WithEvents Button6 As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents NumericUpDown5 As NumericUpDown
    Friend WithEvents Button5 As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents NumericUpDown4 As NumericUpDown
    Friend WithEvents Button4 As Button
    Friend WithEvents Label41 As Label
    Friend WithEvents Button46 As Button
    Friend WithEvents Label43 As Label
    Friend WithEvents Button47 As Button
    Friend WithEvents Label50 As Label
    Friend WithEvents Button48 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button29 As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Button8 As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Label63 As Label
    Friend WithEvents Button22 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents Button43 As Button
    Friend WithEvents Timer1 As Timer
End Class
