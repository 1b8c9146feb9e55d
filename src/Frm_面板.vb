''' <summary>
''' Front-panel form that mirrors a controller's display and keys. A timer repaints a dot-matrix LCD
''' image from Define.LCD_Buffer and updates the indicator pictures, while clicks on label hotspots
''' write key codes into Define.ComCmd.RemoteControl. Load must run first: it sets LCDDisEnd to
''' True, moves the labels onto the panel picture and starts TmrDisplay. FormClosed stops the timer
''' and clears Define.ComCmd.RLCDDisPlay. Type10or20 switches between two panel layouts, changing
''' the background image, the visible indicators, the tooltip texts and some key codes, while
''' InitValue(1) chooses Chinese (0) or English (1) tooltips.
''' </summary>
Public Class Frm_面板

    ''' <summary>
    ''' Re-entry guard for LCD_Display, where True means no render is in progress. LCD_Display
    ''' clears it while drawing and sets it again at myDone, because the DoEvents inside its loop
    ''' can let another timer tick call it again.
    ''' </summary>
    Dim LCDDisEnd As Boolean
    ''' <summary>
    ''' Renders the 88-byte buffer as 4 rows of 22 cells, each cell 6 dots wide and 16 dots high,
    ''' into an off-screen bitmap, then copies that bitmap onto the LCD control. Each dot is a 3x3
    ''' square placed 2.4 pixels apart horizontally and 2.6 pixels apart vertically, so neighbouring
    ''' squares overlap slightly and leave no gaps.
    ''' </summary>
    Private Sub LCD_Display()

        ' The bitmap is 319x175. The last dot of row 3 ends near x = 131*2.4+3 ≈ 317 and y =
        ' 63*2.6+3 ≈ 167, so it stays inside.
        Dim P_LCD As New Bitmap(320 - 1, 176 - 1)
        Dim G_LCD As Graphics = Graphics.FromImage(P_LCD)
        Dim Rec As Rectangle
        Dim Size As New Size(3, 3)
        Dim Point As Point
        Dim horLength As Integer
        Dim verLength As Integer
        Dim ZKPoint As Integer

        ' Any runtime error jumps to myDone, so the graphics objects are still disposed and
        ' LCDDisEnd is restored.
        On Error GoTo myDone

        ' A render is already running, re-entered through DoEvents, so this call frees only its
        ' own bitmap and returns.
        If LCDDisEnd = False Then
            G_LCD.Dispose() : P_LCD.Dispose()
            Exit Sub
        End If
        '全局进入该程序时,通讯数据异常
        If Define.ComData_Err = True Then
            ' The brushes are shared through Define, so every fill below uses the dim or normal
            ' colours chosen here.
            Define.LcdBackColor.Color = Color.FromArgb(255, 70, 100, 70)
            Define.LcdFontColor.Color = Color.FromArgb(255, 100, 100, 100)
        Else
            Define.LcdBackColor.Color = Color.Lime
            Define.LcdFontColor.Color = Color.Black
        End If
        Me.LCD.BackColor = Define.LcdBackColor.Color

        ' The guard is cleared only after the early-exit check, so it stays held from here until
        ' myDone.
        LCDDisEnd = False

        G_LCD.PageScale = 1 '(G_LED.PageScale的单位是G_LED.PageUnit)
        G_LCD.PageUnit = GraphicsUnit.Pixel

        ' x walks the cells. A two-byte glyph adds 1 to x, so the loop's own step skips the second
        ' byte, which is part of the font index and not a cell of its own.
        For x = 0 To 87
            My.Application.DoEvents() '用于让线程不要阻塞
            ' Lead bytes 250 to 254 select the Hzk table, with index (lead-250)*256 + next byte.
            ' For example, lead 251 followed by 10 gives 266.
            If Define.LCD_Buffer(x) >= 250 And Define.LCD_Buffer(x) < 255 Then
                ZKPoint = (Define.LCD_Buffer(x) - 250) * 256 + Define.LCD_Buffer(x + 1)
                ' A 12-dot-wide glyph has 24 column bytes: 0 to 11 hold the top 8 rows and 12 to
                ' 23 the bottom 8 rows, where bit n of a byte is row n of that half. Drawing
                ' starts at cell x and runs 12 columns, so it also covers cell x+1.
                For horLength = 0 To 23
                    '使用该条件可以全填充
                    If (Define.Hzk(ZKPoint, horLength) = 0 Or Define.Hzk(ZKPoint, horLength) = 255) Then
                        '系数为点的长度
                        If horLength < 12 Then
                            ' Example: x=23 is row 1, column 1, so the top half of its first
                            ' column starts at (6*2.4, 16*2.6) = (14.4, 41.6). The Point
                            ' conversion rounds this to (14, 42).
                            Point = New Point(((x Mod 22) * 6 + horLength) * 2.4, (x \ 22) * 16 * 2.6)
                        Else
                            Point = New Point(((x Mod 22) * 6 + (horLength - 12)) * 2.4, ((x \ 22) * 16 + 8) * 2.6)
                        End If
                        ' A column byte that is all off (0) or all on (255) is painted as one 3x21
                        ' strip instead of 8 squares. 21 matches the span of eight squares
                        ' (7*2.6+3 ≈ 21).
                        Rec = New Rectangle(Point, New Size(Size.Width, Size.Height * 7))
                        If Define.Hzk(ZKPoint, horLength) = 0 Then
                            '用背景色填充
                            G_LCD.FillRectangle(Define.LcdBackColor, Rec)
                        Else
                            '用前景色填充
                            G_LCD.FillRectangle(Define.LcdFontColor, Rec)
                        End If
                    Else '否则就是按位显示
                        '竖坐标的位置位0到7
                        For verLength = 0 To 7
                            'x返回为他所在的字符的显示格式的水平位置 0-11
                            'y返回为他所在的字符的显示格式的垂直位置是字符的第几个像素，超过7进到下一个
                            If horLength < 12 Then
                                Point = New Point(((x Mod 22) * 6 + horLength) * 2.4, ((x \ 22) * 16 + verLength) * 2.6)
                            Else
                                Point = New Point(((x Mod 22) * 6 + (horLength - 12)) * 2.4, ((x \ 22) * 16 + verLength + 8) * 2.6)
                            End If
                            Rec = New Rectangle(Point, Size)
                            ' Bit verLength of the column byte chooses foreground or background.
                            ' For example, byte 5 (binary 101) lights rows 0 and 2 of that half.
                            If (((Define.Hzk(ZKPoint, horLength) >> (verLength And 7)) And 1) > 0) Then
                                '用前景色填充
                                G_LCD.FillRectangle(Define.LcdFontColor, Rec)
                            Else
                                '用背景色填充
                                G_LCD.FillRectangle(Define.LcdBackColor, Rec)
                            End If
                        Next
                    End If
                Next
                ' Skips the index byte used above.
                x = x + 1
            ElseIf Define.LCD_Buffer(x) >= 255 Then
                ' Lead bytes of 255 and above use the Tzk table, with the same 24-byte, two-cell
                ' layout as Hzk and index (lead-255)*256 + next byte.
                ZKPoint = (Define.LCD_Buffer(x) - 255) * 256 + Define.LCD_Buffer(x + 1)
                For horLength = 0 To 23
                    '使用该条件可以全填充
                    If (Define.Tzk(ZKPoint, horLength) = 0 Or Define.Tzk(ZKPoint, horLength) = 255) Then
                        '系数为点的长度
                        If horLength < 12 Then
                            Point = New Point(((x Mod 22) * 6 + horLength) * 2.4, (x \ 22) * 16 * 2.6)
                        Else
                            Point = New Point(((x Mod 22) * 6 + (horLength - 12)) * 2.4, ((x \ 22) * 16 + 8) * 2.6)
                        End If
                        Rec = New Rectangle(Point, New Size(Size.Width, Size.Height * 7))
                        If Define.Tzk(ZKPoint, horLength) = 0 Then
                            '用背景色填充
                            G_LCD.FillRectangle(Define.LcdBackColor, Rec)
                        Else
                            '用前景色填充
                            G_LCD.FillRectangle(Define.LcdFontColor, Rec)
                        End If
                    Else '否则就是按位显示
                        '竖坐标的位置位0到7
                        For verLength = 0 To 7
                            'x返回为他所在的字符的显示格式的水平位置 0-11
                            'y返回为他所在的字符的显示格式的垂直位置是字符的第几个像素，超过7进到下一个
                            If horLength < 12 Then
                                Point = New Point(((x Mod 22) * 6 + horLength) * 2.4, ((x \ 22) * 16 + verLength) * 2.6)
                            Else
                                Point = New Point(((x Mod 22) * 6 + (horLength - 12)) * 2.4, ((x \ 22) * 16 + verLength + 8) * 2.6)
                            End If
                            Rec = New Rectangle(Point, Size)
                            If (((Define.Tzk(ZKPoint, horLength) >> (verLength And 7)) And 1) > 0) Then
                                '用前景色填充
                                G_LCD.FillRectangle(Define.LcdFontColor, Rec)
                            Else
                                '用背景色填充
                                G_LCD.FillRectangle(Define.LcdBackColor, Rec)
                            End If
                        Next
                    End If
                Next
                ' Skips the index byte, as in the Hzk branch.
                x = x + 1
            Else
                '英文ASSIC码显示
                ZKPoint = Define.LCD_Buffer(x)
                '判断是否出现空格的情况在这种空格为一个字符宽 居然全影藏
                If (ZKPoint = 32) Then
                    ' A space (32) is cleared as one 15x45 block without reading Ezk, covering the
                    ' roughly 15x42 area the cell's dots span.
                    Point = New Point((x Mod 22) * 6 * 2.4, (x \ 22) * 16 * 2.6)
                    Rec = New Rectangle(Point, New Size(Size.Width * 5, Size.Height * 15))
                    G_LCD.FillRectangle(Define.LcdBackColor, Rec)
                Else
                    ' Ezk glyphs are 6 dots wide, stored as 12 column bytes: 0 to 5 for the top
                    ' half and 6 to 11 for the bottom half, so each fills exactly one cell.
                    For horLength = 0 To 11
                        '使用该条件可以全填充
                        If (Define.Ezk(ZKPoint, horLength) = 0 Or Define.Ezk(ZKPoint, horLength) = 255) Then
                            '系数为点的长度
                            If horLength < 6 Then
                                Point = New Point(((x Mod 22) * 6 + horLength) * 2.4, (x \ 22) * 16 * 2.6)
                            Else
                                Point = New Point(((x Mod 22) * 6 + (horLength - 6)) * 2.4, ((x \ 22) * 16 + 8) * 2.6)
                            End If
                            Rec = New Rectangle(Point, New Size(Size.Width, Size.Height * 7))
                            If Define.Ezk(ZKPoint, horLength) = 0 Then
                                '用背景色填充
                                G_LCD.FillRectangle(Define.LcdBackColor, Rec)
                            Else
                                '用前景色填充
                                G_LCD.FillRectangle(Define.LcdFontColor, Rec)
                            End If
                        Else '否则就是按位显示
                            '竖坐标的位置位0到7
                            For verLength = 0 To 7
                                'x返回为他所在的字符的显示格式的水平位置 0-11
                                'y返回为他所在的字符的显示格式的垂直位置是字符的第几个像素，超过7进到下一个
                                If horLength < 6 Then
                                    Point = New Point(((x Mod 22) * 6 + horLength) * 2.4, ((x \ 22) * 16 + verLength) * 2.6)
                                Else
                                    Point = New Point(((x Mod 22) * 6 + (horLength - 6)) * 2.4, ((x \ 22) * 16 + verLength + 8) * 2.6)
                                End If
                                Rec = New Rectangle(Point, Size)
                                ' Same bit test as for the wide glyphs.
                                If (((Define.Ezk(ZKPoint, horLength) >> (verLength And 7)) And 1) > 0) Then
                                    '用前景色填充
                                    G_LCD.FillRectangle(Define.LcdFontColor, Rec)
                                Else
                                    '用背景色填充
                                    G_LCD.FillRectangle(Define.LcdBackColor, Rec)
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        Next

        ' The finished bitmap is copied in one draw, so a partly built frame is never shown. It is
        ' painted through CreateGraphics rather than stored on the control, so each tick paints it
        ' again.
        With Me.LCD.CreateGraphics
            .DrawImage(P_LCD, 0, 0)
            .Dispose()
        End With

' Reached both after a normal draw and through On Error. It releases the bitmap and reopens the
' guard.
myDone:

        G_LCD.Dispose() : P_LCD.Dispose()
        LCDDisEnd = True

    End Sub


    ''' <summary>
    ''' Stops the repaint timer and clears the display request flag that Load set.
    ''' </summary>
    Private Sub Frm_面板_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Define.ComCmd.RLCDDisPlay = False
        TmrDisplay.Enabled = False
    End Sub

    Private Sub Frm_面板_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Each label becomes a child of PictureBox1 with a transparent background, so the labels
        ' sit over the panel picture as key areas. With the form as parent, Transparent would show
        ' the form instead of the image.
        Dim Labels(12) As Label
        Dim Label As Label

        Labels(0) = Label1
        Labels(1) = Label2
        Labels(2) = Label3
        Labels(3) = Label4
        Labels(4) = Label5
        Labels(5) = Label6
        Labels(6) = Label7
        Labels(7) = Label8
        Labels(8) = Label9
        Labels(9) = Label10
        Labels(10) = Label11
        Labels(11) = Label12
        Labels(12) = Label13

        With PictureBox1
            .SuspendLayout()

            For Each Label In Labels
                Label.BackColor = Color.Transparent
                PictureBox1.Controls.Add(Label)
            Next

            .ResumeLayout(False)
        End With

        ' Raises the LCD display request, arms the render guard and starts the timer that drives
        ' LCD_Display. LCDDisEnd must be True before the first tick, or LCD_Display would return
        ' at once.
        Define.ComCmd.RLCDDisPlay = True
        LCDDisEnd = True

        TmrDisplay.Enabled = True

        Define.ComCmd.RModeConfig = True '请求一小部分参数

    End Sub

    ''' <summary>
    ''' Sets the cursor and tooltip for the label under the mouse. When Type10or20 is not 0, Label2
    ''' and Label9 keep their cursor and get empty tooltips, matching the code 0 they write in
    ''' Multicontrols_Click.
    ''' </summary>
    Private Sub Multicontrols_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseEnter, Label13.MouseEnter, Label12.MouseEnter, Label11.MouseEnter, Label10.MouseEnter, Label9.MouseEnter, Label8.MouseEnter, Label7.MouseEnter, Label6.MouseEnter, Label5.MouseEnter, Label4.MouseEnter, Label3.MouseEnter, Label2.MouseEnter
        Dim TipStr As String
        Dim ControlName As Label

        TipStr = ""
        ControlName = sender
        If Type10or20 = 0 Then
            ControlName.Cursor = Cursors.Hand
        Else
            If Not ControlName Is Label9 And Not ControlName Is Label2 Then
                ControlName.Cursor = Cursors.Hand
            End If
        End If

        ' InitValue(1) of 0 gives Chinese texts and 1 gives English. Any other value leaves TipStr
        ' empty.
        If InitValue(1) = 0 Then
            Select Case ControlName.Name
                Case "Label1"
                    TipStr = "开机"
                Case "Label2"
                    TipStr = IIf(Type10or20 = 0, "发电合/分闸", "")
                Case "Label3"
                    ' When Type10or20 is 1, Label3 takes Label2's text, just as it takes Label2's
                    ' code 7 in the click handler.
                    TipStr = IIf(Type10or20 = 0, "市电合/分闸", "发电合/分闸")
                Case "Label4"
                    TipStr = "上翻"
                Case "Label5"
                    TipStr = "确定"
                Case "Label6"
                    TipStr = "下翻"
                Case "Label7"
                    TipStr = "停机"
                Case "Label8"
                    TipStr = "手动"
                Case "Label9"
                    TipStr = IIf(Type10or20 = 0, "手动试机", "")
                Case "Label10"
                    TipStr = "自动"
                Case "Label11"
                    TipStr = "消音"
                Case "Label12"
                    TipStr = "公共报警"
                Case "Label13"
                    TipStr = "机组运行"
            End Select
        ElseIf InitValue(1) = 1 Then
            Select Case ControlName.Name
                Case "Label1"
                    TipStr = "Start"
                Case "Label2"
                    TipStr = IIf(Type10or20 = 0, "Gens Open/Close", "")
                Case "Label3"
                    TipStr = IIf(Type10or20 = 0, "Mains Open/Close", "Gens Open/Close")
                Case "Label4"
                    TipStr = "PageUp"
                Case "Label5"
                    TipStr = "Confirm"
                Case "Label6"
                    TipStr = "PageDown"
                Case "Label7"
                    TipStr = "Stop"
                Case "Label8"
                    TipStr = "Manual"
                Case "Label9"
                    TipStr = IIf(Type10or20 = 0, "Manual Test", "")
                Case "Label10"
                    TipStr = "Auto"
                Case "Label11"
                    TipStr = "Muffle"
                Case "Label12"
                    TipStr = "Common warn"
                Case "Label13"
                    TipStr = "Run"
            End Select
        End If

        ToolTip1.SetToolTip(ControlName, TipStr)

    End Sub

    ''' <summary>
    ''' Hides the tooltip and sets the hand cursor on every label, whatever MouseEnter chose.
    ''' </summary>
    Private Sub Multicontrols_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label9.MouseLeave, Label8.MouseLeave, Label7.MouseLeave, Label6.MouseLeave, Label5.MouseLeave, Label4.MouseLeave, Label3.MouseLeave, Label2.MouseLeave, Label13.MouseLeave, Label12.MouseLeave, Label11.MouseLeave, Label10.MouseLeave, Label1.MouseLeave
        Dim ControlName As Label
        ControlName = sender
        ControlName.Cursor = Cursors.Hand
        ToolTip1.Hide(ControlName)
    End Sub

    ''' <summary>
    ''' Maps a clicked label to a key code in Define.ComCmd.RemoteControl. This form only writes the
    ''' field. Label12 and Label13 have no case and leave it unchanged.
    ''' </summary>
    Private Sub Multicontrols_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label9.Click, Label8.Click, Label7.Click, Label6.Click, Label5.Click, Label4.Click, Label3.Click, Label2.Click, Label13.Click, Label12.Click, Label11.Click, Label10.Click, Label1.Click
        Dim ControlName As Label
        ControlName = sender
        ControlName.Cursor = Cursors.Hand
        Select Case ControlName.Name
            Case "Label1"
                Define.ComCmd.RemoteControl = 1
            Case "Label2"
                ' When Type10or20 is not 0, this key writes 0.
                Define.ComCmd.RemoteControl = IIf(Type10or20 = 0, 7, 0)
            Case "Label3"
                ' For Type10or20 values other than 0 or 1, Label3 writes nothing.
                If Type10or20 = 0 Then
                    Define.ComCmd.RemoteControl = 6
                End If
                If Type10or20 = 1 Then
                    Define.ComCmd.RemoteControl = 7
                End If

            Case "Label4"
                Define.ComCmd.RemoteControl = 8
            Case "Label5"
                Define.ComCmd.RemoteControl = 12
            Case "Label6"
                Define.ComCmd.RemoteControl = 9
            Case "Label7"
                Define.ComCmd.RemoteControl = 2
            Case "Label8"
                Define.ComCmd.RemoteControl = 5
            Case "Label9"
                Define.ComCmd.RemoteControl = IIf(Type10or20 = 0, 3, 0)
            Case "Label10"
                Define.ComCmd.RemoteControl = 4
            Case "Label11"
                Define.ComCmd.RemoteControl = 13
        End Select

    End Sub


    'LCD面板的显示
    Private Sub TmrDisplay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDisplay.Tick

        ' On either communication error, the indicators turn grey (the two mode lamps black), the
        ' LCD gets a fixed green and is not rendered, and fr stays disabled until both flags
        ' clear.
        If Define.ComData_Err = True Or Define.Com_Err = True Then
            PictureBox2.Image = My.Resources.ULightGray
            PictureBox3.Image = My.Resources.ULightGray
            PictureBox5.Image = My.Resources.ULightGray
            PictureBox9.Image = My.Resources.ULightGray
            PictureBox7.Image = My.Resources.ULightGray
            PictureBox6.Image = My.Resources.ULightGray
            PictureBox11.Image = My.Resources.ULightBlack
            PictureBox12.Image = My.Resources.ULightBlack
            PictureBox4.Image = My.Resources.ULightGray
            PictureBox8.Image = My.Resources.ULightGray
            PictureBox10.Image = My.Resources.ULightGray
            Me.LCD.BackColor = Color.FromArgb(255, 81, 179, 68)
            fr.Enabled = False
        Else
            fr.Enabled = True
            ' LCD_Display runs before the lamps update. Its DoEvents calls can dispatch this
            ' timer's next tick, and the LCDDisEnd guard absorbs that nested call.
            LCD_Display()
            Common.LedDisplayN(PictureBox2, 0, 11) '前
            Common.LedDisplayN(PictureBox3, 0, 10) 'gens
            Common.LedDisplayN(PictureBox5, 0, 9) '灭磁
            Common.LedDisplayN(PictureBox9, 43, 1) '手动试机
            Common.LedDisplayN(PictureBox7, 43, 2) '加热
            Common.LedDisplayN(PictureBox6, 43, 5) 'fan
            Common.LedDisplayN2(PictureBox11, 0, 0) '手动
            Common.LedDisplayN2(PictureBox12, 43, 4) '自动
            ' Layout 1 uses the _7210 picture and hides PictureBox4, 8 and 10. Layout 0 uses _7220
            ' and updates and shows those three.
            If Type10or20 = 1 Then
                PictureBox1.Image = My.Resources._7210
                PictureBox8.Visible = False
                PictureBox4.Visible = False
                PictureBox10.Visible = False

            ElseIf Type10or20 = 0 Then
                PictureBox1.Image = My.Resources._7220
                Common.LedDisplayN(PictureBox4, 0, 8) '市电
                Common.LedDisplayN(PictureBox8, 43, 3) '同表
                Common.LedDisplayN(PictureBox10, 43, 0) '故障复位
                PictureBox8.Visible = True
                PictureBox4.Visible = True
                PictureBox10.Visible = True
            End If
        End If


    End Sub

End Class
