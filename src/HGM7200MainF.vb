''' <summary>
''' Talks to a controller over a serial link through one Select Case routine. Each call raises
''' WorkNum by one and runs one step, and each step acts only when its ComCmd flag asks for it, so
''' reads, writes, remote commands and character-table uploads are spread over successive calls. A
''' failed exchange sets WorkNum to 0, so the next call runs case 1, which resets the request flags.
''' Configuration is held twice: ModConfig is the copy taken from the device in case 3, IndataConfig
''' is the edited copy, and WriteConfig sends only the words where the two differ. Labels are packed
''' into ten-word slots by string_Conversion_A and unpacked by string_Conversion_B, using positions
''' in StrWord, OtherStrWord and LabelStrWord, which case 15 rebuilds from the device.
''' </summary>
Module HGM7200MainF
    ''' <summary>
    ''' 程序运行
    ''' </summary>
    ''' <remarks></remarks>
    Sub Works()
        ' Each ReDim bound is the last index, so the configuration arrays get 901 words (0 to
        ' 900); WriteConfig's progress arithmetic divides by that 900.
        ReDim Define.IndataConfig(900)
        ReDim Define.ModConfig(900)
        ReDim Define.BitData(46)
        ReDim Define.RealTimeData(240)
        ReDim Define.JZSJData(56)
        ReDim Define.GetName(845)
        ReDim Define.InitConfig(900)
        ' These calls run before the CopyTo lines, so whatever they leave in InitConfig is what
        ' both copies start from.
        ReadInitValue()
        IndataConfig_Init()
        AlarmName()
        ' IndataConfig and ModConfig start equal, and WriteConfig sends only differing words, so
        ' nothing is written until the device is read or a value is edited.
        Define.InitConfig.CopyTo(Define.IndataConfig, 0)
        Define.InitConfig.CopyTo(Define.ModConfig, 0)
        ' All 88 LCD bytes start as spaces (&H20); case 5 of the main routine later refills them,
        ' two bytes from each of 44 words.
        For N = 0 To 87
            Define.LCD_Buffer(N) = &H20
        Next
        Define.COM.BaudRate = 9600
        Define.COM.DataBits = 8
        Define.COM.StopBits = IO.Ports.StopBits.One
        ReadWords()
        ' The timer is enabled last, once every array, buffer and port setting above is in place.
        FrmMain.TmrMain.Enabled = True
    End Sub

    ''' <summary>
    ''' Packs a label into IndataConfig(N) to IndataConfig(N + 9), two bytes per word, with the
    ''' earlier byte in the low half. An ASCII character takes one byte. Any other character takes
    ''' two bytes derived from its position in StrWord, OtherStrWord and LabelStrWord, and one found
    ''' in none of them becomes two spaces. Text beyond the tenth word is dropped.
    ''' </summary>
    Sub string_Conversion_A(ByVal inString As String, ByVal N As UShort)
        Dim TCnt1 As Short, Cnt2 As Short, k As Short, Temp As String
        Dim i As UShort
        Dim E0, E1, E2 As UShort
        ' &H1FF can never be a byte, so it marks an empty slot. E0 holds the byte waiting for the
        ' low half of the current word, and E1 and E2 hold the bytes of the current character.
        E0 = &H1FF : E1 = &H1FF : E2 = &H1FF
        If Len(inString) > 0 Then
            For Cnt2 = 1 To Len(inString)
                Temp = Mid$(inString, Cnt2, 1)
                If AscW(Temp) >= 250 Or Asc(Temp) < 0 Then ''必须写AscW(Temp)，否则出错
                    ' TCnt1 counts two-byte characters so the padding loop below can tell how many
                    ' bytes were used.
                    TCnt1 = TCnt1 + 1
                    E1 = InStr(StrWord, Temp, CompareMethod.Text)
                    If E1 = 0 Then
                        ' After a miss in OtherStrWord, E1 equals the length of StrWord. A hit
                        ' stays a 1-based position in the three tables joined end to end, and a
                        ' miss in all three leaves 0.
                        E1 = InStr(OtherStrWord, Temp, CompareMethod.Text) + Len(StrWord)
                        If E1 = Len(StrWord) Then
                            E1 = InStr(LabelStrWord, Temp, CompareMethod.Text)
                            If E1 > 0 Then E1 = E1 + Len(StrWord) + Len(OtherStrWord)
                        End If
                    End If
                    If E1 = 0 Then
                        E1 = &H20 : E2 = &H20
                    Else
                        ' A 1-based hit p becomes the byte pair 250 + (p - 1) \ 256 and (p - 1)
                        ' Mod 256. Example: p = 300 gives E1 = 251 and E2 = 43, and
                        ' string_Conversion_B turns that pair back into position 300.
                        E1 = E1 - 1
                        E2 = E1 Mod 256 : E1 = (250 + E1 \ 256)
                    End If
                Else  '是ASC字符
                    ' ASCII uses one byte, so E2 stays empty.
                    E1 = Asc(Temp) : E2 = &H1FF
                End If
                ' With no low byte pending, the character's first byte becomes the low half and
                ' the rest shift down one slot. Example: 251 and 43 at the start of a word give E0
                ' = 251 and E1 = 43, so the single word (43 << 8) + 251 holds the whole character.
                If E0 = &H1FF Then E0 = E1 : E1 = E2 : E2 = &H1FF
                If E1 <> &H1FF Then
                    ' In the tenth word, a high byte of 250 or more would be the first half of a
                    ' character whose second half cannot fit, so a space is written instead.
                    If i = 9 AndAlso E1 >= 250 Then E1 = &H20
                    IndataConfig(N + i) = (E1 << 8) + E0
                    If i >= 9 Then '超出屏边缘
                        Exit Sub
                    Else
                        ' A two-byte character that starts in the high half leaves its second byte
                        ' in E2, which becomes the low half of the next word.
                        E0 = E2 : E1 = &H1FF : E2 = &H1FF '调整到下个行第一个字符
                        i = i + 1
                    End If
                End If
            Next
            ' If no byte is pending when the loop ends, the low half of the first padding word is
            ' a space.
            If E0 = &H1FF Then E0 = &H20
            '把最后一个单字符写到第一个单元的高Byte中
            E1 = &H20 : E2 = &H20
            ' Cnt2 + TCnt1 is one past the number of bytes used. Every even k writes one word, so
            ' the words reach ten, and the first of these words carries the leftover byte E0 in
            ' its low byte. Example: "AB" fills word 0, then k = 4, 6 ... 20 adds nine words of
            ' spaces.
            For k = Cnt2 + TCnt1 To 20
                If (k - 1) Mod 2 = 1 Then
                    IndataConfig(N + i) = (E1 << 8) + E0
                    i = i + 1
                    E0 = &H20
                End If
            Next
        Else    '空串
            ' An empty string fills all ten words with &H2020, two spaces each.
            For Cnt2 = 0 To 9
                IndataConfig(N + Cnt2) = &H2020
            Next
        End If
    End Sub

    ''' <summary>
    ''' Encodes the five sensor labels, the twelve input labels and the label at 343 into
    ''' IndataConfig before a write. The input slots start 15 words apart and each label takes ten
    ''' words, so the five words between slots are left as they are.
    ''' </summary>
    Sub Config_string_Conversion_A()
        ' ByteNum is emptied first, so the check at the end sees only what is added during these
        ' calls.
        ByteNum = ""
        ' Each WriteZiKu call runs before the matching conversion, so any change it makes to the
        ' character tables is in place when the label is looked up.
        WriteZiKu(Config_string.传感器1字符串, True)
        string_Conversion_A(Config_string.传感器1字符串, HGM7200_Config_Sensor.传感器1字符串)
        WriteZiKu(Config_string.传感器2字符串, True)
        string_Conversion_A(Config_string.传感器2字符串, HGM7200_Config_Sensor.传感器2字符串)
        WriteZiKu(Config_string.传感器3字符串, True)
        string_Conversion_A(Config_string.传感器3字符串, HGM7200_Config_Sensor.传感器3字符串)
        WriteZiKu(Config_string.传感器4字符串, True)
        string_Conversion_A(Config_string.传感器4字符串, HGM7200_Config_Sensor.传感器4字符串)
        WriteZiKu(Config_string.传感器5字符串, True)
        string_Conversion_A(Config_string.传感器5字符串, HGM7200_Config_Sensor.传感器5字符串)
        WriteZiKu(Config_string.开关量输入口1显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口1显示字符串, 585)
        WriteZiKu(Config_string.开关量输入口2显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口2显示字符串, 600)
        WriteZiKu(Config_string.开关量输入口3显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口3显示字符串, 615)
        WriteZiKu(Config_string.开关量输入口4显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口4显示字符串, 630)
        WriteZiKu(Config_string.开关量输入口5显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口5显示字符串, 645)
        WriteZiKu(Config_string.开关量输入口6显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口6显示字符串, 660)
        WriteZiKu(Config_string.开关量输入口7显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口7显示字符串, 675)
        WriteZiKu(Config_string.开关量输入口8显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口8显示字符串, 690)
        WriteZiKu(Config_string.开关量输入口9显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口9显示字符串, 705)
        WriteZiKu(Config_string.开关量输入口10显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口10显示字符串, 720)
        WriteZiKu(Config_string.开关量输入口11显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口11显示字符串, 735)
        WriteZiKu(Config_string.开关量输入口12显示字符串, True)
        string_Conversion_A(Config_string.开关量输入口12显示字符串, 750)

        WriteZiKu(Config_string.维护报警显示字符串, True)
        string_Conversion_A(Config_string.维护报警显示字符串, 343)
        ' When not on USB, the collected characters are only reported. The labels are still
        ' encoded, and a character missing from the tables becomes two spaces.
        If Not USB_Com And Len(ByteNum) > 0 Then
            MsgBox(Info(info_Text.用户自定标签中存在以下新的字符_您可以通过USB连接后写入_或者您选择其它字符代替), MsgBoxStyle.Critical)
        End If

    End Sub
    ''' <summary>
    ''' 字符串转换，将模块中的ComIndata转换为Define.TableData(N).Value
    ''' 字符串转换，补充空格字符，转换EDIT里的字符串
    ''' </summary>
    ''' <param name="N"></param>
    ''' <remarks></remarks>
    Function string_Conversion_B(ByVal N As Short) As String
        ' Reverses string_Conversion_A for InData(N) to InData(N + 9) and trims the result at both
        ' ends. Each word is byte-swapped so the earlier byte is on top. E1 carries the first byte
        ' of a two-byte character over to the next word, with 0 meaning none.
        Dim Num As Byte = 0
        Dim E2 As UShort = 0
        Dim E1 As UShort = 0
        Dim T_Value As String
        Dim E3 As UShort = 0
        T_Value = ""
        For Num = 0 To 9
            E3 = InData(N + Num)
            ' Example: the word &H4241 gives E2 = &H4142, so 'A' is read before 'B'.
            E2 = (E3 And &HFF) * 256 + (E3 >> 8)
            If E1 = 0 Then
                ' 64000 is 250 * 256, so this holds when the earlier byte is 250 or more. Example:
                ' the word &H2BFB gives E2 = &HFB2B and the index (251 - 250) * 256 + 43 = 299,
                ' which reads character 300 of the joined tables.
                If E2 >= 64000 Then ''不考虑字库中多于将近768个汉字
                    E3 = ((E2 >> 8) - 250) * 256 + (E2 And &HFF)
                    ' Indexes run through StrWord, then OtherStrWord, then LabelStrWord, the order
                    ' string_Conversion_A searches; an index past all three gives two spaces.
                    If E3 >= (Len(StrWord) + Len(OtherStrWord) + Len(LabelStrWord)) Then
                        T_Value = T_Value & "  "
                    ElseIf E3 >= (Len(StrWord) + Len(OtherStrWord)) Then
                        E3 = E3 - Len(StrWord) - Len(OtherStrWord)
                        T_Value = T_Value & Mid$(LabelStrWord, E3 + 1, 1)
                    ElseIf E3 >= Len(StrWord) Then
                        E3 = E3 - Len(StrWord)
                        T_Value = T_Value & Mid$(OtherStrWord, E3 + 1, 1)
                    Else
                        T_Value = T_Value & Mid$(StrWord, E3 + 1, 1)
                    End If
                Else
                    T_Value = T_Value & Chr(E2 >> 8)
                    ' A later byte of &HFA (250) or more starts a two-byte character. It is kept
                    ' in E1 for the next word instead of being appended.
                    If (E2 And &HFF) >= &HFA Then E1 = (E2 And &HFF) Else T_Value = T_Value & Chr(E2 And &HFF) : E1 = 0
                End If
            Else
                ' The pending byte from the previous word and this word's earlier byte form the
                ' index. This branch has no two-space case, and an index past LabelStrWord makes
                ' Mid$ return an empty string.
                E3 = ((E1 - 250) * 256 + (E2 >> 8))
                If E3 >= (Len(StrWord) + Len(OtherStrWord)) Then
                    E3 = E3 - Len(StrWord) - Len(OtherStrWord)
                    T_Value = T_Value & Mid$(LabelStrWord, E3 + 1, 1)
                ElseIf E3 >= Len(StrWord) Then
                    E3 = E3 - Len(StrWord)
                    T_Value = T_Value & Mid$(OtherStrWord, E3 + 1, 1)
                Else
                    T_Value = T_Value & Mid$(StrWord, E3 + 1, 1)
                End If
                If (E2 And &HFF) >= &HFA Then E1 = (E2 And &HFF) Else T_Value = T_Value & Chr(E2 And &HFF) : E1 = 0
            End If
        Next
        ' Padding spaces go here, so a label with leading or trailing spaces comes back without
        ' them.
        string_Conversion_B = Trim(T_Value)
    End Function


    ''' <summary>
    ''' Decodes from InData the same eighteen slots that Config_string_Conversion_A encodes, so it
    ''' must run while InData still holds the configuration block.
    ''' </summary>
    Sub Config_string_Conversion_B()
        Config_string.传感器1字符串 = string_Conversion_B(HGM7200_Config_Sensor.传感器1字符串)
        Config_string.传感器2字符串 = string_Conversion_B(HGM7200_Config_Sensor.传感器2字符串)
        Config_string.传感器3字符串 = string_Conversion_B(HGM7200_Config_Sensor.传感器3字符串)
        Config_string.传感器4字符串 = string_Conversion_B(HGM7200_Config_Sensor.传感器4字符串)
        Config_string.传感器5字符串 = string_Conversion_B(HGM7200_Config_Sensor.传感器5字符串)
        Config_string.开关量输入口1显示字符串 = string_Conversion_B(585)
        Config_string.开关量输入口2显示字符串 = string_Conversion_B(600)
        Config_string.开关量输入口3显示字符串 = string_Conversion_B(615)
        Config_string.开关量输入口4显示字符串 = string_Conversion_B(630)
        Config_string.开关量输入口5显示字符串 = string_Conversion_B(645)
        Config_string.开关量输入口6显示字符串 = string_Conversion_B(660)
        Config_string.开关量输入口7显示字符串 = string_Conversion_B(675)
        Config_string.开关量输入口8显示字符串 = string_Conversion_B(690)
        Config_string.开关量输入口9显示字符串 = string_Conversion_B(705)
        Config_string.开关量输入口10显示字符串 = string_Conversion_B(720)
        Config_string.开关量输入口11显示字符串 = string_Conversion_B(735)
        Config_string.开关量输入口12显示字符串 = string_Conversion_B(750)

        Config_string.维护报警显示字符串 = string_Conversion_B(343)

    End Sub
    ''' <summary>
    ''' 读取参数设置，数值，开关量
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadConfig() As Boolean
        ' Returns False without using the link while Com_Hold is set.
        ReadConfig = False
        If Com_Hold Then Exit Function
        ReadWriteFlag = False
        If Not ReadModConfig() Then
            MsgBox(Info(info_Text.读取数据失败), MsgBoxStyle.Critical)
        Else
            ' The conversion reads InData, so it relies on InData still holding the block
            ' ReadModConfig fetched; case 6 then copies that same InData into IndataConfig.
            Config_string_Conversion_B() '将参数设置繁转化为字符串，保存与com_string，菜单，按键说明等使用
            ReadConfig = True
        End If
    End Function
    ''' <summary>
    ''' 写设置参数
    ''' </summary>
    ''' <remarks></remarks>
    Function WriteConfig() As Boolean
        ' Walks every IndataConfig index and writes each word that differs from ModConfig to a
        ' device address chosen by the HGM7200_PY range holding k. The result is True only when
        ' the progress bar reads 100 after the loop, which takes a pass that updated it at the
        ' last index. A cancel or a declined retry leaves it lower.
        Dim k As Integer
        Dim C_Addr As UShort = &H0
        Dim i As Boolean = False
        WriteConfig = False '设置参数操作失败，写入参数中有错误，则显示错误信息，并返回到CmdComm.WConfig = 0;
        If Com_Hold Then Exit Function
        For k = &H0 To IndataConfig.GetLongLength(0) - 1
            ' A CancelFlag of 0 makes this test fail for every word, so the ElseIf below ends the
            ' write at the next index.
            If (ModConfig(k) <> IndataConfig(k) And CancelFlag <> 0) Then   '数值和开关量写入
                ' Each range maps to its own base address plus the offset inside the range.
                ' Example: k = HGM7200_PY2 + 5 gives C_Addr = 1205.
                If k < HGM7200_PY1 Then C_Addr = 1000 + k
                If k >= HGM7200_PY1 And k < HGM7200_PY2 Then C_Addr = 1100 + k - HGM7200_PY1
                If k >= HGM7200_PY2 And k < HGM7200_PY3 Then C_Addr = 1200 + k - HGM7200_PY2
                If k >= HGM7200_PY3 And k < HGM7200_PY4 Then C_Addr = 1300 + k - HGM7200_PY3 '油压温度PT100设置
                If k >= HGM7200_PY4 And k < HGM7200_PY5 Then C_Addr = 1400 + k - HGM7200_PY4 '充电机
                If k >= HGM7200_PY5 And k < HGM7200_PY6 Then C_Addr = 1500 + k - HGM7200_PY5
                If k >= HGM7200_PY6 And k < HGM7200_PY7 Then C_Addr = 1600 + k - HGM7200_PY6
                If k >= HGM7200_PY7 And k < HGM7200_PY8 Then C_Addr = 1700 + k - HGM7200_PY7
                If k >= HGM7200_PY8 And k < HGM7200_PY9 Then
                    C_Addr = 1900 + k - HGM7200_PY8
                    ' All three statements belong to the If. When RealTimeData(171) is below 24,
                    ' the first changed word at &H115 or above moves k to &H160, and the loop goes
                    ' on from &H161.
                    If RealTimeData(171) < 24 And k >= &H115 Then k = &H160 : Continue For '不写入大于7100的参数
                End If
                If k >= HGM7200_PY9 And k < HGM7200_PY10 Then C_Addr = 2000 + k - HGM7200_PY9 '小排序
                If k >= HGM7200_PY10 And k < &H2AD Then C_Addr = 2500 + k - HGM7200_PY10
                ' Indexes from &H2AD up to &H2F8 are never sent.
                If k < HGM7200_PY11 And k >= &H2AD Then Continue For
                If k >= HGM7200_PY11 And k < HGM7200_PY12 Then C_Addr = 3000 + k - HGM7200_PY11
                If k >= HGM7200_PY12 And k < HGM7200_PY13 Then C_Addr = 4000 + k - HGM7200_PY12
                If k >= HGM7200_PY13 And k < HGM7200_PY14 Then C_Addr = 4100 + k - HGM7200_PY13
                If k >= HGM7200_PY14 And k < HGM7200_PY15 Then C_Addr = 4200 + k - HGM7200_PY14
                If k >= HGM7200_PY15 And k < HGM7200_PY16 Then C_Addr = OtherConfig_Addr + k - HGM7200_PY15
                If Not i Then
                    If Not ReadWriteData(0, 6, C_Addr, IndataConfig(k), 0) Then  '写一个二进制字
                        If MsgBox(Info(info_Text.写入数据失败), MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
                            ' Retry lowers k, so Next brings the loop back to the same index and
                            ' the same word is sent again.
                            k -= 1
                        Else
                            Exit For
                        End If
                    End If
                Else
                    i = False
                End If
            ElseIf CancelFlag = 0 Then
                ' A cancel hides the progress bar and the Cancel button and returns False at once.
                WriteConfig = False  '处理bug1
                FrmMain.ToolStripProgressBar1.Visible = False
                FrmMain.Button1.Visible = False
                Exit Function
            End If
            ' Progress runs from 70 to 100 across the 901 words: k = 450 gives 70 + 13500 \ 900 =
            ' 85, and k = 900 gives 100. Indexes skipped by Continue For do not update it.
            FrmMain.ToolStripProgressBar1.Value = 70 + (k * 30 \ (IndataConfig.GetLongLength(0) - 1))

        Next
        If FrmMain.ToolStripProgressBar1.Value = 100 Then
            WriteConfig = True
            FrmMain.ToolStripProgressBar1.Visible = False
            FrmMain.Button1.Visible = False
        End If
    End Function
    ''' <summary>
    ''' 串口通信函数处理程序，主程序
    ''' </summary>
    ''' <remarks></remarks>
    Sub HGM7200_Main()
        ' Runs one step per call, chosen by WorkNum after it is raised. After case 15, the next
        ' call lands in Case Else, which only sets WorkNum to 1, and case 2 runs on the call after
        ' that. So case 1 runs only when WorkNum was 0, after a failure or at the start.
        Dim i As Integer
        WorkNum += 1
        ' A pending calibration write takes precedence over the sequence and forces case 11; the
        ' cycle then goes on from case 12.
        If ComCmd.WriteJZData > 0 Then WorkNum = 11  '当进行校准操作时，优先级最高
        Select Case WorkNum
            Case 1 '开始: Record the Command && Read the Modual Type
                ' Drops every pending request and raises RModeConfig, RLCDDisPlay and ReadUcode,
                ' so the configuration, character tables and screen are read again on the steps
                ' that follow.
                ComCmd.RConfig = False : ComCmd.WConfig = False : ComCmd.WriteFlag = False
                ComCmd.WriteChars = False : ComCmd.RData = 0 : ComCmd.RLCDDisPlay = True
                ComCmd.RModeConfig = True : ComCmd.ReadUcode = True : ComCmd.WriteJZData = 0
                ComCmd.RemoteControl = 0
                ' With Com_Err set, WorkNum stays 0, so case 1 is tried again on every call until
                ' the error clears.
                If Com_Err Then WorkNum = 0 : Exit Select
                If Not OpenCom() Then WorkNum = 0
            Case 2 '发命令读控制器类型
                ' Each reply is copied out of InData right after its call, before the next call is
                ' made.
                If Not ReadWriteData(ModAddr, 3, CompanyJZAddr, &H1, 0) Then WorkNum = 0 : Exit Select
                Type10or20 = InData(0)
                If Not ReadWriteData(ModAddr, 3, JianKongAddr, &HF1, 0) Then WorkNum = 0 : Exit Select
                ' RealTimeData gets 241 words (0 to &HF0). Entry 170 picks the model string below,
                ' and entry 171 is the value tested in WriteConfig and case 15.
                ReDim RealTimeData(&HF0)
                For i = 0 To &HF0 Step &H1 : RealTimeData(i) = InData(i) : Next
                If Not ReadWriteData(ModAddr, 3, &H0, &H2F, 0) Then WorkNum = 0 : Exit Select
                ReDim BitData(&H2E)
                For i = 0 To &H2E Step &H1 : BitData(i) = InData(i) : Next
                ' For codes with two model strings, Type10or20 = 0 picks the first. An unknown
                ' code is stored as its number.
                Select Case RealTimeData(170)
                    Case &H1B58 : '7000
                        RealTimeControlType = "HGM7110-DC"
                    Case &H1BBC     '7100
                        If Type10or20 = 0 Then
                            RealTimeControlType = "HGM7120"
                        Else
                            RealTimeControlType = "HGM7110"
                        End If
                    Case &H1C20 '7200
                        If Type10or20 = 0 Then
                            RealTimeControlType = "HGM7220"
                        Else
                            RealTimeControlType = "HGM7210"
                        End If
                    Case &H1BBD '7101
                        If Type10or20 = 0 Then
                            RealTimeControlType = "HGM7120A"
                        Else
                            RealTimeControlType = "HGM7110A"
                        End If
                    Case &H1C2A '7210
                        RealTimeControlType = "HGM7210"
                    Case Else
                        RealTimeControlType = RealTimeData(170)
                End Select
            Case 3 '模块配置
                ' The flag is cleared even when the read fails, but a failure also sends the
                ' machine back to case 1, which raises it again.
                If Not ComCmd.RModeConfig Then Exit Select
                If Not ReadModConfig() Then
                    WorkNum = 0
                Else
                    ' ModConfig now matches the device, and WriteConfig compares the edits against
                    ' it.
                    InData.CopyTo(ModConfig, 0)
                End If
                ComCmd.RModeConfig = False
            Case 4 '处理远程控制信息
                ' RemoteControl holds the target address plus one, so 0 means no command. The
                ' first command while RemoteContorlFlag is 0 sends 0, and because the flag is then
                ' set to 1, later ones send &HFF00.
                If ComCmd.RemoteControl <> 0 Then
                    If RemoteContorlFlag = 0 Then '远程起动
                        If Not ReadWriteData(ModAddr, 5, ComCmd.RemoteControl - 1, 0, 0) Then WorkNum = 0 : Exit Select
                    Else '远程停机
                        If Not ReadWriteData(ModAddr, 5, ComCmd.RemoteControl - 1, &HFF << 8, 0) Then WorkNum = 0 : Exit Select
                    End If
                    RemoteContorlFlag = 1
                    ComCmd.RemoteControl = 0
                End If
            Case 5 '读取LCD图形
                ' The LCD is read only after case 15 has cleared ReadUcode, so the character
                ' tables are current first.
                If Not ComCmd.RLCDDisPlay Then Exit Select
                If ComCmd.ReadUcode Then Exit Select
                If Not ReadWriteData(ModAddr, 3, 500, 44, 0) Then WorkNum = 0 : Exit Select '(Addr, Cmd, Addr, Size, Pointer)
                ' Each word gives two bytes, high byte first: &H4142 stores &H41 and then &H42,
                ' the reverse of the label slots.
                For i = 0 To 43 '把结果移到LCD_Buffer缓冲区
                    LCD_Buffer(2 * i) = InData(i) >> 8
                    LCD_Buffer(2 * i + 1) = InData(i) Mod 256
                Next
            Case 6 '读系统设置，数值，开关量
                ' The read waits while RModeConfig is set. Exit Select keeps RConfig raised, so
                ' the request runs on a later pass, after case 3 has cleared the flag.
                If Not ComCmd.RConfig Then Exit Select
                If ComCmd.RModeConfig Then Exit Select
                If ReadConfig() Then '读取数据后，将数据从InData()中转到Com_string()，将TableData转换为LanguageIn
                    FrmMain.ToolStripProgressBar1.Value = 100
                    FrmMain.ToolStripProgressBar1.Visible = False
                    FrmMain.ToolStripProgressBar1.Value = 0
                    ' IndataConfig now equals the device data, so a later WriteConfig sends only
                    ' words edited after this point.
                    InData.CopyTo(IndataConfig, 0)
                    ReadWriteFlag = True '刷新编辑器
                    fr.Enabled = False : fr.Visible = False : fr.Visible = True : fr.Enabled = True
                    ReadWriteFlag = False ' reloaded once; later enable changes store the edits
                    InitValue(enum_initvalue.RealTimeControlType) = RealTimeControlType  '真正的模块型号HGM7xxxx
                    ' A MenuLanguage of 1 selects the English word.
                    FrmMain.ToolStripTextBox4.Text = DisplayName & IIf(InitValue(enum_initvalue.MenuLanguage) = 1, "Module", "模块")
                    FrmMain.ToolStripTextBox4.Visible = True
                    FreshMenuSelect(InitValue(enum_initvalue.RealTimeControlType), True)
                    MsgBox(Info(info_Text.读取配置完成), MsgBoxStyle.Information, Info(info_Text.提示))
                Else
                    MsgBox(Info(info_Text.读取数据失败), MsgBoxStyle.Information, Info(info_Text.提示))
                End If
                ComCmd.RConfig = False
            Case 7 '写系统设置，数值，开关量
                If Not ComCmd.WConfig Then Exit Select
                ' Levels 0 and 3 bring up the password dialog. Only levels 1, 2, 4 and 5 may
                ' write, so level 3 is refused unless the dialog changes it.
                If OperatePower = 0 Or OperatePower = 3 Then '检查密码强度                '密码状态0为无效 1为一级密码 2为二级密码
                    InPW.ShowDialog()
                End If
                If OperatePower = 1 Or OperatePower = 2 Or OperatePower = 4 Or OperatePower = 5 Then
                    FrmMain.ToolStripProgressBar1.Value = 0
                    FrmMain.ToolStripProgressBar1.Visible = True
                    FrmMain.Button1.Text = IIf((InitValue(enum_initvalue.MenuLanguage) = 1), "Cancel", "取消")
                    FrmMain.Button1.Visible = True
                    ' While the case 3 read is still pending, Exit Select leaves WConfig raised
                    ' and CancelFlag unchanged, so the write is retried on the next pass.
                    If ComCmd.RModeConfig Then Exit Select
                    ReadWriteFlag = False
                    fr.Enabled = False : fr.Enabled = True
                    ' Encoding runs first so that the label slots in IndataConfig hold the current
                    ' labels when WriteConfig compares them.
                    Config_string_Conversion_A()  ''先写字库，补不足的固定空格
                    If Len(ByteNum) = 0 Or Not WriteZiKuFlag Then  '自定义字符串都存在系统字库中，不需自定义字符时
                    ElseIf Len(ByteNum) <> 0 And WriteZiKuFlag Then  '自定义字符串不存在系统字库中，其它非LCD字符中
                        ComCmd.WriteFlag = True  '需要手动写入
                        ComCmd.WriteChars = True '需要手动写入
                    End If
                    ' When new characters must go to the device first, the write stops here with
                    ' WConfig still raised. Cases 12 and 13 clear and write the tables, case 13
                    ' clears WriteZiKuFlag, and the next pass through case 7 goes on to
                    ' WriteConfig.
                    If ComCmd.WriteChars Then Exit Select

                    If WriteConfig() Then   'WriteConfig返回True
                        MsgBox(Info(info_Text.模块配置写入完成), MsgBoxStyle.Information, Info(info_Text.提示)) 'True，写入数据，并显示写入完成信息
                    Else
                        MsgBox(Info(info_Text.写入数据失败), MsgBoxStyle.Information, Info(info_Text.提示))
                        FrmMain.Button1.Visible = False
                        FrmMain.ToolStripProgressBar1.Value = 0
                        FrmMain.ToolStripProgressBar1.Visible = False
                    End If
                Else
                    MsgBox(Info(info_Text.密码错误或无权操作), MsgBoxStyle.Information, Info(info_Text.提示))
                    FrmMain.ToolStripProgressBar1.Visible = False
                    FrmMain.Button1.Visible = False
                    FrmMain.ToolStripProgressBar1.Value = 0
                    FrmMain.ToolStripProgressBar1.Visible = False
                End If
                ' CancelFlag returns to 1 so the next write is not treated as cancelled.
                CancelFlag = 1
                ComCmd.WConfig = False
            Case 8 '读历史事件纪录:读历史事件
                If Not ComCmd.ReadEventLog Then Exit Select
                If ReadEventlog() Then
                    MsgBox(Info(info_Text.读历史记录成功))
                Else
                    MsgBox(Info(info_Text.读历史记录失败))
                End If
                ' The progress bar is reset whether or not the read worked.
                FrmMain.ToolStripProgressBar1.Visible = False
                FrmMain.ToolStripProgressBar1.Value = 0
                ComCmd.ReadEventLog = False
            Case 9 '清历史事件纪录:写历史事件
                If Not ComCmd.ClrEventLog Then Exit Select
                If OperatePower = 0 Then InPW.ShowDialog()
                If OperatePower = 1 Or OperatePower = 2 Or OperatePower = 3 Or OperatePower = 4 Or OperatePower = 5 Then
                    ' ReadEventlog takes MaxNum and NewEventAddr from &H2710 and &H2711, so
                    ' writing 0 to both leaves nothing to read.
                    If Not ReadWriteData(&H0, 6, &H2710, &H0, 0) Then
                        MsgBox(Info(info_Text.清除历史记录失败))
                        GoTo Mark_EndClrEvent
                    End If
                    If Not ReadWriteData(&H0, 6, &H2711, &H0, 0) Then
                        MsgBox(Info(info_Text.清除历史记录失败))
                        GoTo Mark_EndClrEvent
                    End If
                    '清历史事件纪录成功,清空Datagridview1
                    Frm_Event.DataGridView1.Rows.Clear()
                    Frm_Event.DataGridView1.Refresh()
                    MsgBox(Info(info_Text.清除历史记录成功))
                End If
Mark_EndClrEvent:
                ' Both the success path and the failure jumps reach this label, so the request is
                ' cleared either way.
                ComCmd.ClrEventLog = False

            Case 10 '当前数值读取: Record the Current Action and Read the current value
                If Not ComCmd.ReadJZData Then Exit Select
                If Not ReadWriteData(ModAddr, 3, JianKongAddr, 241, 0) Then WorkNum = 0 : Exit Select

                If Not ReadWriteData(ModAddr, 3, CompanyJZAddr, &H39, 0) Then WorkNum = 0 : Exit Select
                ReDim JZSJData(&H38)
                For i = 0 To 56 Step &H1 : JZSJData(i) = InData(i) : Next
            Case 11 '以字为单位，计算公式的校准系数:最终修改范围
                If ComCmd.WriteJZData Then
                    ' Levels 0 and 2 bring up the password dialog. Only 1, 3, 4 and 5 may write
                    ' calibration data.
                    If OperatePower = 0 Or OperatePower = 2 Then       '检查密码强度  
                        InPW.ShowDialog()
                    End If
                    If OperatePower = 1 Or OperatePower = 3 Or OperatePower = 4 Or OperatePower = 5 Then
                        ' WriteJZData holds the device address in its upper 16 bits and the start
                        ' address in its lower 16: &H10064 writes to device 1 from address 100.
                        ' Entries of &HFFFF are skipped, and the first failure ends the loop and
                        ' resets the machine.
                        For i = 0 To JZDataBuf.Length - 1
                            If JZDataBuf(i) <> &HFFFF Then
                                If Not ReadWriteData(ComCmd.WriteJZData >> 16, 6, (ComCmd.WriteJZData And &HFFFF) + i, JZDataBuf(i), 0) Then
                                    WorkNum = 0 : ComCmd.WriteJZData = 0 : ControlTypeFlag = False : GoTo MarkNext11
                                End If
                            End If
                        Next
                    End If
MarkNext11:
                    ' Reached after success and failure alike, so the calibration request is
                    ' cleared either way.
                    ComCmd.WriteJZData = 0 : ControlTypeFlag = False
                End If
            Case 12  '一次性写入流程1-写字库
                If Not ComCmd.WriteFlag Then Exit Select
                ' Clearing runs first: case 13 waits until WriteFlag is False, so the tables are
                ' written only after this step. A failure sets WorkNum to 0, and case 1 then drops
                ' WriteChars as well.
                ClrFlashZK() '先清空FLASH，再写入数据
                ComCmd.WriteFlag = False
            Case 13  '写iso8859-5字库
                If Not ComCmd.WriteChars Then Exit Select
                If ComCmd.WriteFlag Then Exit Select
                If ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 20 Else FrmMain.ToolStripProgressBar1.Value = 40
                WriteFlashZK()
                ' WriteFlashZK sets WorkNum to 0 on failure, so WriteUcode is skipped and case 1
                ' runs next.
                If WorkNum = 0 Then Exit Select
                WriteUcode()
                ComCmd.WriteChars = False : WriteZiKuFlag = False
            Case 14  '写其它字符串
                If Not ComCmd.WriteLangString Then Exit Select
                WriteFlashString()
                ComCmd.WriteLangString = False
            Case 15 '读ucode
                ' ReadUcode is cleared first, so a failed or skipped read is not repeated until
                ' case 1 raises it again.
                If Not ComCmd.ReadUcode Then Exit Select
                ComCmd.ReadUcode = False
                ' If RealTimeData(171) is below 14, the tables are not read and keep their
                ' previous contents.
                If RealTimeData(171) >= 14 Then
                    If Not ReadWriteData(ModAddr, 3, ChineseUcode_Addr, 4, 0) Then
                        WorkNum = 0 : Exit Select
                    Else
                        ' A first count above 1000 sets WStrWordUcodeFlag, which makes WriteUcode
                        ' rewrite the StrWord count and codes as well.
                        If (InData(0)) > 1000 Then WStrWordUcodeFlag = True : Exit Select    '读控制类型不确定，读错误
                        ZK_Num_HZ = InData(0) : ZK_Num_OHZ = InData(1)
                        ZK_Num_OASC = InData(2) : ZK_Num_Label = InData(3)
                        ' Four counts come before the codes, so the codes start at
                        ' ChineseUcode_Addr + 4, in the order StrWord, OtherStrWord, OtherStrAsc,
                        ' LabelStrWord.
                        If Not ReadWriteData(ModAddr, 3, ChineseUcode_Addr + 4, ZK_Num_HZ + ZK_Num_OHZ + ZK_Num_OASC + ZK_Num_Label, 0) Then
                            WorkNum = 0 : Exit Select
                        Else
                            Dim Code_temp As String
                            Dim Code_HZ As Integer, Code_OHZ As Integer, Code_OASC As Integer, Code_Label As Integer
                            StrWordUcode = "" : StrWord = "" : OtherStrWordUcode = "" : OtherStrWord = "" : OtherStrAscUcode = ""
                            OtherStrAsc = "" : LabelStrWordUcode = "" : LabelStrWord = ""
                            For Code_HZ = 0 To (ZK_Num_HZ - 1) Step 1
                                ' Adding &H10000 forces five hex digits, so Mid keeps four with
                                ' leading zeros: &H41 gives "10041" and then "0041".
                                Code_temp = Mid(Hex(InData(Code_HZ) + &H10000), 2, 4)
                                StrWordUcode = StrWordUcode & Code_temp
                                StrWord = StrWord & ChrW(("&h" & Code_temp)) '用于显示在标题上
                            Next
                            '重新建立菜单用的汉字、其它字符、附加字符菜单
                            For Code_OHZ = 0 To (ZK_Num_OHZ - 1) Step 1
                                Code_temp = Mid(Hex(InData(Code_OHZ + ZK_Num_HZ) + &H10000), 2, 4)
                                OtherStrWordUcode = OtherStrWordUcode & Code_temp
                                OtherStrWord = OtherStrWord & ChrW(("&h" & Code_temp)) '用于显示在标题上
                                ' Hzk rows follow the joined order StrWord, OtherStrWord,
                                ' LabelStrWord, and OtherStrAsc takes no rows. A character's row
                                ' therefore equals its 0-based index in that order, the index
                                ' string_Conversion_A encodes. Each row takes 24 bytes from the
                                ' first 48 hex digits of the GetZiku text.
                                Code_temp = GetZiku(("&h" & Code_temp))
                                For i = 0 To 23 Step 1
                                    Hzk(ZK_Num_HZ + Code_OHZ, i) = ("&h" & Mid(Code_temp, (i * 2 + 1), 2))
                                Next
                            Next
                            '重新建立菜单用的汉字、其它字符、附加字符菜单
                            For Code_OASC = 0 To (ZK_Num_OASC - 1) Step 1
                                Code_temp = Mid(Hex(InData(Code_OASC + ZK_Num_HZ + ZK_Num_OHZ) + &H10000), 2, 4)
                                OtherStrAscUcode = OtherStrAscUcode & Code_temp
                                OtherStrAsc = OtherStrAsc & ChrW(("&h" & Code_temp))  '用于显示在标题上
                            Next
                            For Code_Label = 0 To (ZK_Num_Label - 1) Step 1
                                Code_temp = Mid(Hex(InData(Code_Label + ZK_Num_HZ + ZK_Num_OHZ + ZK_Num_OASC) + &H10000), 2, 4)
                                LabelStrWordUcode = LabelStrWordUcode & Code_temp
                                LabelStrWord = LabelStrWord & ChrW(("&h" & Code_temp)) '用于显示在标题上
                                '------将字写入Hzk，显示在个别LCD上
                                For i = 0 To 23 Step 1
                                    Hzk(ZK_Num_HZ + ZK_Num_OHZ + Code_Label, i) = ("&h" & Mid(GetZiku(("&h" & Code_temp)), (i * 2 + 1), 2))
                                Next
                            Next
                            ComCmd.ReadUcode = False '读ZK ok，后面的LCD才可以传相关的字符编码，所以要在这里将标志位置false
                        End If
                    End If
                End If
            Case Else
                ' Only restarts the count; no step runs on this call.
                WorkNum = 1
        End Select
    End Sub
    ''' <summary>
    ''' 写字库流程2-2、写GetOther字符串
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteUcode()
        ' Writes the table counts and codes back to the ChineseUcode_Addr area, then raises
        ' ReadUcode so case 15 reloads the tables. C_Addr steps by two per word, so +2 reaches the
        ' second count word and +8 the first code. Any failure re-enables Button2 on Frm_Translate
        ' and sets WorkNum to 0.
        Dim C_Addr As UShort
        ' Three lengths as four hex digits each: lengths 3, 0 and 2 give "000300000002".
        ByteNum = Mid(Hex(Len(OtherStrWord) + &H10000), 2, 4) & Mid(Hex(Len(OtherStrAsc) + &H10000), 2, 4) & Mid(Hex(Len(LabelStrWord) + &H10000), 2, 4)
        If WStrWordUcodeFlag Then
            C_Addr = 2 '第一步已经写入, 2=一个MODBUS地址代表两个字节
            ' With WStrWordUcodeFlag set, the StrWord count is also written, to the first word.
            If Not ReadWriteData(0, 6, ChineseUcode_Addr, Len(StrWord), 0) Then
                MsgBox(Info(info_Text.写入数据失败))
                Frm_Translate.Button2.Enabled = True
                WorkNum = 0 : Exit Sub
            End If
        Else
            C_Addr = 2
        End If
        If Not ReadWriteZiKu(&H0, 10, ChineseUcode_Addr + C_Addr, Len(ByteNum), ByteNum) = True Then
            MsgBox(Info(info_Text.写入数据失败))
            Frm_Translate.Button2.Enabled = True
            WorkNum = 0 : Exit Sub
        End If
        If WStrWordUcodeFlag Then
            ByteNum = StrWordUcode & OtherStrWordUcode & LabelStrWordUcode
            C_Addr = 4 * 2
        Else
            ' Without the flag, the StrWord codes stay as they are, so the other codes start after
            ' them at Len(StrWord) * 2 + 8.
            ByteNum = OtherStrWordUcode & LabelStrWordUcode
            C_Addr = Len(StrWord) * 2 + 4 * 2
        End If
        If Len(ByteNum) > 0 Then
            If Not ReadWriteZiKu(&H0, 10, ChineseUcode_Addr + C_Addr, Len(ByteNum), ByteNum) = True Then
                MsgBox(Info(info_Text.写入数据失败))
                Frm_Translate.Button2.Enabled = True
                WorkNum = 0 : Exit Sub
            End If
        End If
        WStrWordUcodeFlag = False
        ComCmd.ReadUcode = True
    End Sub
    ''' <summary>
    ''' 写字库流程3-3、写入其它字符串
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteFlashString()
        ' Writes MenuString in blocks of StringNum * &H800 characters to block addresses &H800
        ' apart from MainOtherString_Addr. Every block first gets two code-9 calls, and only then
        ' are the blocks written with code 10. When the length is not a whole number of blocks,
        ' the last block takes only the remainder.
        Dim RegionStart As Integer, j1 As Integer, j0 As Integer
        Dim i1 As Integer, i0 As Integer
        ByteNum = MenuString
        ' RegionStart counts whole blocks. Example with StringNum = 2 and 10000 characters: two
        ' full blocks of 4096, then a last write of 1808 characters starting at character 8192.
        RegionStart = Len(ByteNum) \ (StringNum * &H800)
        If ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 30 Else FrmMain.ToolStripProgressBar1.Value = 50
        If Len(ByteNum) Mod (StringNum * &H800) = 0 Then
            For i1 = 0 To RegionStart - 1
                If Not ReadWriteZiKu(&H0, 9, MainOtherString_Addr + (i1 * &H800), 0, "0") Then
                    WorkNum = 0 : Frm_Translate.Button2.Enabled = True : Exit Sub
                End If
                FrmMain.ToolStripProgressBar1.Value = i1 * 100 \ (IndataConfig.GetLongLength(0) - 1)
                If Not ReadWriteZiKu(&H0, 9, MainOtherString_Addr + (i1 * &H800), 1, "0") Then
                    WorkNum = 0 : Frm_Translate.Button2.Enabled = True : Exit Sub
                End If
            Next
        Else
            For j0 = 0 To RegionStart - 1
                If Not ReadWriteZiKu(&H0, 9, MainOtherString_Addr + (j0 * &H800), 0, "0") Then
                    WorkNum = 0 : Frm_Translate.Button2.Enabled = True : Exit Sub
                End If
                If Not ReadWriteZiKu(&H0, 9, MainOtherString_Addr + (j0 * &H800), 1, "0") Then
                    WorkNum = 0 : Frm_Translate.Button2.Enabled = True : Exit Sub
                End If
            Next
            If Not ReadWriteZiKu(&H0, 9, MainOtherString_Addr + ((RegionStart - &H0) * &H800), 0, "0") Then
                WorkNum = 0 : Frm_Translate.Button2.Enabled = True : Exit Sub
            End If
            If Not ReadWriteZiKu(&H0, 9, MainOtherString_Addr + ((RegionStart - &H0) * &H800), 1, "0") Then
                WorkNum = 0 : Frm_Translate.Button2.Enabled = True : Exit Sub
            End If
        End If
        If ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 40 Else FrmMain.ToolStripProgressBar1.Value = 70
        If Len(ByteNum) Mod (StringNum * &H800) = 0 Then
            For i0 = 0 To RegionStart - 1
                If Not ReadWriteZiKu(&H0, 10, MainOtherString_Addr + (i0 * &H800), StringNum * &H800, ByteNum.Substring(((i0 * &H800) * 2), &H800 * StringNum)) = True Then
                    MsgBox(Info(info_Text.写入数据失败))
                    Frm_Translate.Button2.Enabled = True
                    WorkNum = 0 : Exit Sub
                End If
            Next
        Else
            For j1 = 0 To RegionStart - 1
                If Not ReadWriteZiKu(&H0, 10, MainOtherString_Addr + (j1 * &H800), StringNum * &H800, ByteNum.Substring(((j1 * &H800) * 2), &H800 * StringNum)) = True Then
                    MsgBox(Info(info_Text.写入数据失败))
                    Frm_Translate.Button2.Enabled = True
                    WorkNum = 0 : Exit Sub
                End If
            Next
            If Not ReadWriteZiKu(&H0, 10, MainOtherString_Addr + ((RegionStart - &H0) * &H800), Len(ByteNum) Mod (StringNum * &H800), _
              ByteNum.Substring(((RegionStart - &H0) * &H800 * &H2), (Len(ByteNum) - ((RegionStart - &H0) * &H800 * StringNum)))) = True Then
                MsgBox(Info(info_Text.写入数据失败))
                Frm_Translate.Button2.Enabled = True
                WorkNum = 0 : Exit Sub
            End If
        End If
        ' The Else part holds both statements, so the bar is hidden only when WConfig is not set.
        If ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 70 Else FrmMain.ToolStripProgressBar1.Value = 100 : FrmMain.ToolStripProgressBar1.Visible = False
        ' ReturnFlag only adds the completion message and re-enables Button2.
        If ReturnFlag Then
            MsgBox(Info(info_Text.模块配置写入完成))
            If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Visible = False
            ReturnFlag = False : Frm_Translate.Button2.Enabled = True
        End If
        ByteNum = ""
    End Sub
    ''' <summary>
    ''' 写字库流程4-4、写中文、英文字库
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteFlashZK()
        '写入系统中的字库
        If WriteChinese Then        '1:再写字库
            ' Builds ByteNum from GetZiku for each StrWord character after the 256th, then each
            ' OtherStrWord and LabelStrWord character. It writes the result from Chinese_Addr +
            ' &H1800, the area ClrFlashZK clears in four 2048 steps. A StrWord of 256 characters
            ' or fewer contributes nothing.
            ByteNum = ""
            Dim i As UShort
            For i = 256 + 1 To StrWord.Length
                ByteNum = ByteNum & GetZiku(AscW(Mid(StrWord, i, 1)))
            Next
            For i = 1 To OtherStrWord.Length
                ByteNum = ByteNum & GetZiku(AscW(Mid(OtherStrWord, i, 1)))
            Next
            For i = 1 To LabelStrWord.Length
                ByteNum = ByteNum & GetZiku(AscW(Mid(LabelStrWord, i, 1)))
            Next
            If Not ReadWriteZiKu(&H0, 10, Chinese_Addr + &H1800, Len(ByteNum), ByteNum) = True Then
                WorkNum = 0 : Exit Sub
            End If
            '拆除汉字字库来做其它固定的SF8或汉字条目用
            If Not ReadWriteZiKu(&H0, 9, Chinese_Addr + &H1800, &H2, "0") Then
                WorkNum = 0 : Exit Sub
            End If
        ElseIf WriteOther Then  '2:写其它的字库,不做字库
            ' This branch writes whatever ByteNum already holds from earlier steps.
            If Not ReadWriteZiKu(&H0, 10, Other_Addr, Len(ByteNum), ByteNum) = True Then
                WorkNum = 0 : Exit Sub
            End If
            If Not ReadWriteZiKu(&H0, 9, Other_Addr, &H2, "0") Then
                WorkNum = 0 : Exit Sub
            End If
        End If
        ByteNum = ""
    End Sub
    ''' <summary>
    ''' 写入iso8859字库之前，先清空其所在的块
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClrFlashZK()
        ' With WriteChinese, four blocks 2048 apart from Chinese_Addr + &H1800, and then the
        ' Other_Addr block, each get code 9 with argument 0 and then 1; with WriteOther, only the
        ' Other_Addr block does. The first failure sets WorkNum to 0 and stops.
        If ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 10 Else FrmMain.ToolStripProgressBar1.Value = 35
        If WriteChinese Then
            For i = 0 To 3
                If Not ReadWriteZiKu(&H0, 9, Chinese_Addr + &H1800 + 2048 * i, &H0, "0") Then
                    WorkNum = 0 : Exit Sub
                End If
                If Not ReadWriteZiKu(&H0, 9, Chinese_Addr + &H1800 + 2048 * i, &H1, "0") Then
                    WorkNum = 0 : Exit Sub
                End If
            Next
            If Not ReadWriteZiKu(&H0, 9, Other_Addr, &H0, "0") Then
                WorkNum = 0 : Exit Sub
            End If
            If Not ReadWriteZiKu(&H0, 9, Other_Addr, &H1, "0") Then
                WorkNum = 0 : Exit Sub
            End If
        ElseIf WriteOther Then
            If Not ReadWriteZiKu(&H0, 9, Other_Addr, &H0, "0") Then
                WorkNum = 0 : Exit Sub
            End If '保存
            If Not ReadWriteZiKu(&H0, 9, Other_Addr, &H1, "0") Then
                WorkNum = 0 : Exit Sub
            End If '保存
        End If
    End Sub
    ''' <summary>
    ''' 其它编入程序段，保存其它的也就是目前很少的字符串，但含其它.lang字符串和启动画面
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetOtherLine()
        ' Reads the LanguagePath file line by line and appends to ByteNum the third and fourth
        ' characters of each of the first 22 comma-separated fields: a field "ab12" adds "12". A
        ' line with fewer fields, or a field shorter than four characters, throws. The catch shows
        ' the error and closes the file, and ByteNum keeps what was added before the throw.
        Dim fileName As String  ''可设置显示在坐标
        Dim i As Integer
        Dim tmpStr As String
        Dim linestr() As String
        Dim Num As Integer = 0
        tmpStr = ""
        ReDim linestr(25)
        ByteNum = ""
        fileName = LanguagePath
        Dim fHzInfo As Integer
        Dim Line As Integer
        Try
            fHzInfo = FreeFile()
            FileOpen(fHzInfo, fileName, OpenMode.Input)
            While Not EOF(fHzInfo)
                tmpStr = LineInput(fHzInfo) '把ucode写入flash
                linestr = Split(tmpStr, ",")
                For i = 0 To 21
                    ByteNum = ByteNum & linestr(i).Substring(2, 2)
                Next
                Line = Line + 1 '读到第一行有dev信息，每行22个字节
            End While
            FileClose(fHzInfo)
        Catch ex As Exception
            MsgBox(ex.ToString())
            FileClose(fHzInfo)
        End Try
    End Sub
    ''' <summary>
    ''' 读历史记录
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadEventlog() As Boolean
        ' Reads MaxNum and NewEventAddr from &H2710 and &H2711, then reads each four-word record
        ' into an EventLog row of type text, name, date and time. Record r sits at &H2710 + 4r -
        ' 2, so record 1 follows the two header words.
        If Not ReadWriteData(ModAddr, 3, &H2710, &H2, 0) Then
            ReadEventlog = False : Exit Function
        End If
        FrmMain.ToolStripProgressBar1.Value = 2 : FrmMain.ToolStripProgressBar1.Visible = True
        Dim tempStr As String, Start As Byte, MaxNum As Byte
        Dim EventAddr, LogNum, NewEventAddr As Byte
        MaxNum = InData(0) : NewEventAddr = InData(1) '故障个数:100历史故障记录，0地址处 
        LogNum = 0
        ' With no records, a one-cell array is left and True is returned without calling
        ' Frm_Event.ReadLog.
        If MaxNum = 0 Then ReDim EventLog(0, 0) : ReadEventlog = True : Exit Function
        ReDim EventLog(MaxNum - 1, 3)
        ' Rows are filled from the highest record down: MaxNum = 3 reads records 3, 2 and 1 at
        ' offsets 10, 6 and 2.
        If MaxNum < 99 Then    ''处理事件0～99
            For EventAddr = 1 To MaxNum '100个事件，bug 2009-12-01发现为:99
                If Not ReadWriteData(ModAddr, 3, &H2710 + (4 * (MaxNum - EventAddr + 1) - 2), 4, 0) Then ReadEventlog = False : Exit Function
                FrmMain.ToolStripProgressBar1.Value = EventAddr * 100 \ MaxNum
                Start = InData(0) >> 8    '将坏消息报警事件放在后面
                Select Case Start
                    Case &H0 : EventLog(LogNum, 0) = Info(info_Text.开停机事件)
                    Case &H1 : EventLog(LogNum, 0) = Info(info_Text.停机报警事件)
                    Case &H2 : EventLog(LogNum, 0) = Info(info_Text.跳闸停机报警)
                    Case Else : EventLog(LogNum, 0) = " "
                End Select
                tempStr = EventLogName(Start, InData(0) Mod &H100)
                ' An empty name stops filling rows; the remaining rows stay empty and the function
                ' still returns True.
                If Len(tempStr) = 0 Then Exit For                                   '读设置中的内容，错误报警等
                EventLog(LogNum, 1) = tempStr
                ' Six bytes of words 1 to 3, high byte first, give the date after a "20" prefix
                ' and then the time, each shown as two digits.
                EventLog(LogNum, 2) = "20" & Format((InData(1) >> 8), "00") & "-" & Format((InData(1) Mod &H100), "00") & "-" & Format((InData(2) >> 8), "00")
                EventLog(LogNum, 3) = Format((InData(2) Mod &H100), "00") & ":" & Format((InData(3) >> 8), "00") & ":" & Format((InData(3) Mod &H100), "00")
                LogNum += 1
            Next
        ElseIf NewEventAddr = 0 Then   '新地址从&H101(newEventAddr)到&H164(MaxNum),未到100条记录，且超过0条记录,&H164=101+99 
            For EventAddr = 1 To MaxNum '100个事件，bug 2009-12-01发现为:99
                ' This address equals 4 * (MaxNum - EventAddr + 1) - 2, so the records are read in
                ' the same order as in the first branch.
                If Not ReadWriteData(ModAddr, 3, &H2710 + 4 * (MaxNum - EventAddr) + 2, 4, 0) Then _
                                ReadEventlog = False : Exit Function
                FrmMain.ToolStripProgressBar1.Value = EventAddr * 100 \ MaxNum
                Start = InData(0) >> 8
                Select Case Start
                    Case &H0 : EventLog(LogNum, 0) = Info(info_Text.开停机事件)
                    Case &H1 : EventLog(LogNum, 0) = Info(info_Text.停机报警事件)
                    Case &H2 : EventLog(LogNum, 0) = Info(info_Text.跳闸停机报警)
                    Case Else : EventLog(LogNum, 0) = " "
                End Select
                tempStr = EventLogName(Start, InData(0) Mod &H100)
                If Len(tempStr) = 0 Then Exit For
                EventLog(LogNum, 1) = tempStr
                EventLog(LogNum, 2) = "20" & Format((InData(1) >> 8), "00") & "-" & Format((InData(1) Mod &H100), "00") & "-" & Format((InData(2) >> 8), "00")
                EventLog(LogNum, 3) = Format((InData(2) Mod &H100), "00") & ":" & Format((InData(3) >> 8), "00") & ":" & Format((InData(3) Mod &H100), "00")
                LogNum += 1
            Next
        Else                           '记录超过100，已经循环，共有MOD-1条记录 
            ' Records NewEventAddr down to 1 come first, then the next loop reads MaxNum down to
            ' NewEventAddr + 1: with MaxNum = 100 and NewEventAddr = 5, the order is 5 to 1 and
            ' then 100 to 6.
            For EventAddr = 1 To NewEventAddr
                If Not ReadWriteData(ModAddr, 3, &H2710 + (4 * (NewEventAddr - EventAddr + 1) - 2), 4, 0) Then ReadEventlog = False : Exit Function
                ' Progress divides by MaxNum in both loops, so it keeps climbing across them.
                FrmMain.ToolStripProgressBar1.Value = EventAddr * 100 \ MaxNum
                Start = InData(0) >> 8    '将坏消息报警事件放在后面
                Select Case Start
                    Case &H0 : EventLog(LogNum, 0) = Info(info_Text.开停机事件)
                    Case &H1 : EventLog(LogNum, 0) = Info(info_Text.停机报警事件)
                    Case &H2 : EventLog(LogNum, 0) = Info(info_Text.跳闸停机报警)
                    Case Else : EventLog(LogNum, 0) = " "
                End Select
                tempStr = EventLogName(Start, InData(0) Mod &H100)
                If Len(tempStr) = 0 Then Exit For                                   '读设置中的内容，错误报警等
                EventLog(LogNum, 1) = tempStr
                EventLog(LogNum, 2) = "20" & Format((InData(1) >> 8), "00") & "-" & Format((InData(1) Mod &H100), "00") & "-" & Format((InData(2) >> 8), "00")
                EventLog(LogNum, 3) = Format((InData(2) Mod &H100), "00") & ":" & Format((InData(3) >> 8), "00") & ":" & Format((InData(3) Mod &H100), "00")
                LogNum += 1
            Next
            For EventAddr = NewEventAddr + 1 To MaxNum
                If Not ReadWriteData(ModAddr, 3, &H2710 + (4 * ((MaxNum - EventAddr) + NewEventAddr + 1) - 2), 4, 0) Then ReadEventlog = False : Exit Function
                FrmMain.ToolStripProgressBar1.Value = EventAddr * 100 \ MaxNum
                Start = InData(0) >> 8    '将坏消息报警事件放在后面
                Select Case Start
                    Case &H0 : EventLog(LogNum, 0) = Info(info_Text.开停机事件)
                    Case &H1 : EventLog(LogNum, 0) = Info(info_Text.停机报警事件)
                    Case &H2 : EventLog(LogNum, 0) = Info(info_Text.跳闸停机报警)
                    Case Else : EventLog(LogNum, 0) = " "
                End Select
                tempStr = EventLogName(Start, InData(0) Mod &H100)
                If Len(tempStr) = 0 Then Exit For                                   '读设置中的内容，错误报警等
                EventLog(LogNum, 1) = tempStr
                EventLog(LogNum, 2) = "20" & Format((InData(1) >> 8), "00") & "-" & Format((InData(1) Mod &H100), "00") & "-" & Format((InData(2) >> 8), "00")
                EventLog(LogNum, 3) = Format((InData(2) Mod &H100), "00") & ":" & Format((InData(3) >> 8), "00") & ":" & Format((InData(3) Mod &H100), "00")
                LogNum += 1
            Next
        End If
        ' ReadLog is called only after all rows are filled.
        Frm_Event.ReadLog() : ReadEventlog = True  ''写datagridview控件
    End Function

End Module
