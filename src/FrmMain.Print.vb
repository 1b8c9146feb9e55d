' Turns the controller configuration held in Define into a text listing and sends it to the
' default printer. PrintConfig builds one "name=value" string per parameter and turns coded values
' into words, in Chinese or English according to Define.InitValue(1). Each string goes into a slot
' of a local array, so the listing comes out in slot order rather than parameter-index order. The
' controller type and those strings are written to a temporary file in the application's startup
' folder. That file is then opened as streamToPrint and a PrintDocument is started; pd_PrintPage
' is raised once per page and pulls its lines from streamToPrint, so the reader must be open and
' PageNum reset before Print is called.
#Region "Imports Directives"
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
#End Region
#Region "Definitons"
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "打印配置参数"
    ''' <summary>
    ''' A failure while building or writing the file shows the print error message and returns
    ''' without printing. A failure while printing does the same after closing the reader.
    ''' </summary>
    Private Sub PrintConfig()
        Dim filenum As Integer
        Dim wordnum As Integer
        ' Slots 0 to 500 set the printed order. An entry left as Nothing is skipped when the file
        ' is written, so gaps between slot numbers leave no blank lines.
        Dim ConfigNum(500) As String
        Dim sent As String = ""
        Dim i As Integer = 0
        Dim j As Integer
        Dim jj As Integer

        Try
            filenum = FreeFile() '返回下一个有效的文件号码，使用 FreeFile 函数自动获得未使用的文件号码
            ' OpenMode.Output creates the file or truncates an earlier copy, so each run starts
            ' from an empty listing.
            FileOpen(filenum, Application.StartupPath & "\PrintConfigHGM7XXXTemp.hgm", OpenMode.Output)  '打开文件

            Define.ReadWriteFlag = False
            Define.fr.Enabled = False
            Define.fr.Enabled = True

            ' An InitValue(1) of 0 selects the Chinese texts. Any other value takes the English
            ' branch, which differs in its wording and in the slots it gives indices 353 to 759.
            If Define.InitValue(1) = 0 Then '简体
                Print(filenum, "控制器型号=" & Define.InitValue(0) & vbCrLf)
                ' Indices 0 to 771 of Define.IndataConfig are visited. Only those matched by a
                ' range or a single index below get a slot; all others reach Continue For and are
                ' not printed.
                For i = 0 To 771
                    If i >= 353 And i < 760 Then
                        ' Values above 32768 go through Cint16 before being written, while 32768
                        ' itself and smaller values are written unchanged. Any case below that
                        ' turns the value into text replaces this string.
                        If Define.IndataConfig(i) > 32768 Then

                            sent = Define.GetName(i) & "=" & CStr(Cint16(Define.IndataConfig(i)))
                        Else
                            sent = Define.GetName(i) & "=" & CStr(Define.IndataConfig(i))
                        End If

                        ' The ranges map to slots that run on from 288. For example, 353 to 358
                        ' land on 288 to 293, 362 - 68 = 294 continues the run, and 396 - 26 - 68
                        ' = 302 follows 369's slot 301, so the blocks appear one after another in
                        ' the file.
                        If i >= 353 And i <= 358 Then
                            jj = i - 65
                        ElseIf i >= 362 And i <= 369 Then
                            jj = i - 68
                        ElseIf i >= 396 And i <= 406 Then
                            jj = i - 26 - 68
                        ElseIf i >= 410 And i <= 412 Then
                            jj = i - 3 - 26 - 68
                        ElseIf i >= 417 And i <= 420 Then
                            jj = i - 4 - 3 - 68 - 26
                        ElseIf i >= 447 And i <= 449 Then
                            jj = i - 125
                        ElseIf i >= 460 And i <= 463 Then
                            jj = i - 10 - 125
                        ElseIf i >= 490 And i <= 510 Then
                            jj = i - 161
                        ElseIf i >= 537 And i <= 553 Then
                            jj = i - 189
                        Else
                            Continue For
                        End If

                        ' Cases that leave sent untouched, such as 404, keep the plain numeric
                        ' text built above.
                        Select Case i
                            ' Flag parameters: 0 and 1 become the Chinese words for disabled and
                            ' enabled, and any other value keeps its number.
                            Case 356, 362, 366, 396, 400, 410, 417, 460, 490, 497, 500, 503, 507, 540, 543, 546, 550
                                If Define.IndataConfig(i) = 0 Then
                                    sent = Define.GetName(i) & "=不使能"
                                ElseIf Define.IndataConfig(i) = 1 Then
                                    sent = Define.GetName(i) & "=使能"
                                End If
                            Case 354
                                sent = Define.GetName(i) & "=" & ParaSet.Temperature_C(Define.IndataConfig(i))
                            Case 355, 406, 449, 496, 539, 583, 598, 613, 658, 673
                                sent = Define.GetName(i) & "=" & ParaSet.Action_C(Define.IndataConfig(i))
                            Case 404
                            Case 405
                                sent = Define.GetName(i) & "=" & ParaSet.Pressure_C(Define.IndataConfig(i))
                            Case 448
                                sent = Define.GetName(i) & "=" & ParaSet.Percentage_C(Define.IndataConfig(i))
                            Case 494, 537
                                sent = Define.GetName(i) & "=" & ParaSet.SensorType_C(Define.IndataConfig(i))
                            Case 495, 538
                                ' The unit of 495 and 538 follows the sensor type stored just
                                ' before them, at 494 and 537. Types 0 and 1 read as temperature,
                                ' 2 as pressure and 3 as percentage; any other type leaves the
                                ' number as it is.
                                If Define.IndataConfig(i - 1) = 0 Or Define.IndataConfig(i - 1) = 1 Then
                                    sent = Define.GetName(i) & "=" & ParaSet.Temperature_C(Define.IndataConfig(i))
                                ElseIf Define.IndataConfig(i - 1) = 2 Then
                                    sent = Define.GetName(i) & "=" & ParaSet.Pressure_C(Define.IndataConfig(i))
                                ElseIf Define.IndataConfig(i - 1) = 3 Then
                                    sent = Define.GetName(i) & "=" & ParaSet.Percentage_C(Define.IndataConfig(i))
                                End If
                        End Select
                    Else
                        ' Indices outside 353 to 759 get this default text first. A case below
                        ' replaces it where it converts the code.
                        sent = Define.GetName(i) & "=" & CStr(Define.IndataConfig(i))

                        ' Indices 0 to 143 use their own index as slot, so they open the listing
                        ' in order.
                        If i >= 0 And i <= 143 Then
                            jj = i

                            Select Case i

                                Case 0, 77
                                    sent = Define.GetName(i) & "=" & ParaSet.MainsType_C(Define.IndataConfig(i))
                                Case 5, 8, 12, 16, 20, 24, 25, 45, 48, 51, 55, 60, 64, 68, 83, 86, 89, 92, 95, 98, 102, 106, 110, 114, 115, 119, 125, 130, 139, 140
                                    If Define.IndataConfig(i) = 0 Then
                                        sent = Define.GetName(i) & "=不使能"
                                    ElseIf Define.IndataConfig(i) = 1 Then
                                        sent = Define.GetName(i) & "=使能"
                                    End If
                                Case 44, 121, 129, 134
                                    sent = Define.GetName(i) & "=" & ParaSet.Action_C(Define.IndataConfig(i))
                                Case 39
                                    sent = Define.GetName(i) & "=" & ParaSet.EngineType_C(Define.IndataConfig(i))

                                Case 73
                                    ' Val turns the stored code into a number. Codes 0 to 6 name
                                    ' which of frequency, speed and oil pressure are used, alone
                                    ' or combined, and any other code keeps its number.
                                    Select Case Val(Define.IndataConfig(i))
                                        Case 0
                                            sent = Define.GetName(i) & "=发电频率"
                                        Case 1
                                            sent = Define.GetName(i) & "=转速"
                                        Case 2
                                            sent = Define.GetName(i) & "=发电频率+转速"
                                        Case 3
                                            sent = Define.GetName(i) & "=机油压力"
                                        Case 4
                                            sent = Define.GetName(i) & "=发电频率+机油压力"
                                        Case 5
                                            sent = Define.GetName(i) & "=转速+机油压力"
                                        Case 6
                                            sent = Define.GetName(i) & "=发电频率+转速+机油压力"
                                    End Select

                                Case 141
                                    sent = Define.GetName(i) & "=" & ParaSet.ShangDianModule_C(Define.IndataConfig(i))
                                ' These indices are listed without a body, so they keep the
                                ' numeric text set above.
                                Case 1, 2, 3, 4, 6, 7, 9, 10, 11, 13, 14, 15, 17, 18, 19, 21, 22, 23, 26, 27, 28, 29, 30, 31, 32, _
                                33, 34, 35, 36, 37, 38, 40, 41, 42, 43, 46, 47, 49, 50, 52, 53, 54, 56, 57, 58, 59, 61, 62, 63, 65, 66, _
                                67, 69, 70, 71, 72, 74, 75, 76, 78, 79, 80, 81, 82, 84, 85, 87, 88, 90, 91, 93, 94, 96, 97, 99, 100, 101, _
                                103, 104, 105, 107, 108, 109, 111, 112, 113, 116, 117, 118, 120, 122, 123, 124, 126, 127, 128, 131, 132, _
                                133, 135, 136, 137, 138, 142
                                Case 143
                                    sent = Define.GetName(i) & "=" & ParaSet.Language_C(Define.IndataConfig(i))

                            End Select

                        ElseIf i = 151 Or i = 258 Or i = 266 Then
                            ' The three single flags fill slots 144, 145 and 146, right after
                            ' index 143: 151 - 7, 258 - 113 and 266 - 120.
                            Select Case i
                                Case 151
                                    jj = i - 7
                                Case 258
                                    jj = i - 113
                                Case 266
                                    jj = i - 7 - 113
                            End Select
                            If Define.IndataConfig(i) = 0 Then
                                sent = Define.GetName(i) & "=不使能"
                            ElseIf Define.IndataConfig(i) = 1 Then
                                sent = Define.GetName(i) & "=使能"
                            End If

                        ElseIf i >= 760 And i <= 771 Then
                            ' The offsets add up to 500, so 760 to 771 go to slots 260 to 271.
                            ' Even indices are printed through OutputAv_C and odd ones through
                            ' Output_C.
                            jj = i - 77 - 84 - 60 - 26 - 253
                            Select Case i
                                Case 760, 762, 764, 766, 768, 770
                                    sent = Define.GetName(i) & "=" & ParaSet.OutputAv_C(Define.IndataConfig(i))
                                Case 761, 763, 765, 767, 769, 771
                                    sent = Define.GetName(i) & "=" & ParaSet.Output_C(Define.IndataConfig(i))
                            End Select
                        Else
                            Continue For
                        End If
                    End If

                    ' jj has been set on every path that reaches this line, because each unmatched
                    ' index has already left through Continue For.
                    ConfigNum(jj) = sent

                Next

            Else
                ' The English branch repeats the Chinese one with the _E texts. It also prints the
                ' inputs at 580 to 674, which in the Chinese branch end at Continue For.
                Print(filenum, "Controller Type=" & Define.InitValue(0) & vbCrLf)
                For i = 0 To 771
                    If i >= 353 And i < 760 Then
                        If Define.IndataConfig(i) > 32768 Then

                            sent = Define.GetName(i) & "=" & CStr(Cint16(Define.IndataConfig(i)))
                        Else
                            sent = Define.GetName(i) & "=" & CStr(Define.IndataConfig(i))
                        End If

                        ' The ranges are those of the Chinese branch, then the inputs 580 to 674;
                        ' their slots run on from 147, so 353 goes to 147 and 674 to 258.
                        If i >= 353 And i <= 358 Then
                            jj = i - 77 - 129
                        ElseIf i >= 362 And i <= 369 Then
                            jj = i - 77 - 132
                        ElseIf i >= 396 And i <= 406 Then
                            jj = i - 77 - 26 - 132
                        ElseIf i >= 410 And i <= 412 Then
                            jj = i - 77 - 3 - 26 - 132
                        ElseIf i >= 417 And i <= 420 Then
                            jj = i - 77 - 4 - 3 - 132 - 26
                        ElseIf i >= 447 And i <= 449 Then
                            jj = i - 77 - 191
                        ElseIf i >= 460 And i <= 463 Then
                            jj = i - 77 - 10 - 191
                        ElseIf i >= 490 And i <= 510 Then
                            ' Example: 500 - 77 - 227 = 196, so the 490 to 510 block fills slots
                            ' 186 to 206.
                            jj = i - 77 - 227
                        ElseIf i >= 537 And i <= 553 Then
                            jj = i - 77 - 253
                        ElseIf i >= 580 And i <= 584 Then
                            ' The seven input blocks start 15 indices apart and are five long.
                            ' Subtracting a further 10 for each block packs them into consecutive
                            ' slots: 580 - 356 = 224, and 595 - 366 = 229 follows 584's slot 228.
                            jj = i - 77 - 26 - 253
                        ElseIf i >= 595 And i <= 599 Then
                            jj = i - 77 - 10 - 26 - 253
                        ElseIf i >= 610 And i <= 614 Then
                            jj = i - 77 - 20 - 26 - 253
                        ElseIf i >= 625 And i <= 629 Then
                            jj = i - 77 - 30 - 26 - 253
                        ElseIf i >= 640 And i <= 644 Then
                            jj = i - 77 - 40 - 26 - 253
                        ElseIf i >= 655 And i <= 659 Then
                            jj = i - 77 - 50 - 26 - 253
                        ElseIf i >= 670 And i <= 674 Then
                            jj = i - 77 - 60 - 26 - 253
                        Else
                            Continue For
                        End If


                        Select Case i
                            Case 356, 362, 366, 396, 400, 410, 417, 460, 490, 497, 500, 503, 507, 540, 543, 546, 550

                                If Define.IndataConfig(i) = 0 Then
                                    sent = Define.GetName(i) & "=Disable"
                                ElseIf Define.IndataConfig(i) = 1 Then
                                    sent = Define.GetName(i) & "=Enable"
                                End If
                            Case 354
                                sent = Define.GetName(i) & "=" & ParaSet.Temperature_E(Define.IndataConfig(i))
                            Case 355, 406, 449, 496, 539, 583, 598, 613, 658, 673
                                sent = Define.GetName(i) & "=" & ParaSet.Action_E(Define.IndataConfig(i))
                            Case 404
                            Case 405
                                sent = Define.GetName(i) & "=" & ParaSet.Pressure_E(Define.IndataConfig(i))
                            Case 448
                                sent = Define.GetName(i) & "=" & ParaSet.Percentage_E(Define.IndataConfig(i))
                            Case 494, 537
                                sent = Define.GetName(i) & "=" & ParaSet.SensorType_E(Define.IndataConfig(i))
                            Case 495, 538
                                If Define.IndataConfig(i - 1) = 0 Or Define.IndataConfig(i - 1) = 1 Then
                                    sent = Define.GetName(i) & "=" & ParaSet.Temperature_E(Define.IndataConfig(i))
                                ElseIf Define.IndataConfig(i - 1) = 2 Then
                                    sent = Define.GetName(i) & "=" & ParaSet.Pressure_E(Define.IndataConfig(i))
                                ElseIf Define.IndataConfig(i - 1) = 3 Then
                                    sent = Define.GetName(i) & "=" & ParaSet.Percentage_E(Define.IndataConfig(i))
                                End If
                            ' Within the input blocks, the first index of each is printed through
                            ' Input_E. The second and third indices are printed through InputAv_E
                            ' and InputRanage_E where they are listed; indices that are not listed
                            ' keep their number.
                            Case 580, 595, 610, 625, 640, 655, 670
                                sent = Define.GetName(i) & "=" & ParaSet.Input_E(Define.IndataConfig(i))
                            Case 581, 596, 611, 626, 656, 671
                                sent = Define.GetName(i) & "=" & ParaSet.InputAv_E(Define.IndataConfig(i))
                            Case 582, 597, 612, 657, 672
                                sent = Define.GetName(i) & "=" & ParaSet.InputRanage_E(Define.IndataConfig(i))
                            ' These indices are listed without a body, so they keep the numeric
                            ' text set above.
                            Case 357, 358, 359, 360, 361, 363, 364, 365, 367, 368, 369, 370, 371, 372, 373, 374, 375, 376, 377, _
                            378, 379, 380, 381, 382, 383, 384, 385, 386, 387, 388, 389, 390, 391, 392, 393, 394, 395, 397, 398, _
                            399, 401, 402, 403, 407, 408, 409, 411, 412, 413, 414, 415, 416, 418, 419, 420, 421, 422, 423, 424, _
                            425, 426, 427, 428, 429, 430, 431, 432, 433, 434, 435, 436, 437, 438, 439, 440, 441, 442, 443, 444, _
                            445, 446, 447, 450, 451, 452, 453, 454, 455, 456, 457, 458, 459, 461, 462, 463, 464, 465, 466, 467, _
                            468, 469, 470, 471, 472, 473, 474, 475, 476, 477, 478, 479, 480, 481, 482, 483, 484, 485, 486, 487, _
                            488, 489, 491, 492, 493, 498, 499, 501, 502, 504, 505, 506, 508, 509, 510, 511, 512, 513, 514, 515, _
                            516, 517, 518, 519, 520, 521, 522, 523, 524, 525, 526, 527, 528, 529, 530, 531, 532, 533, 534, 535, _
                            536, 541, 542, 544, 545, 547, 548, 549, 551, 552, 553, 554, 555, 556, 557, 558, 559, 560, 561, 562, _
                            563, 564, 565, 566, 567, 568, 569, 570, 571, 572, 573, 574, 575, 576, 577, 578, 579, 584, 585, 586, _
                            587, 588, 589, 590, 591, 592, 593, 594, 599, 600, 601, 602, 603, 604, 605, 606, 607, 608, 609, 614, _
                            615, 616, 617, 618, 619, 620, 621, 622, 623, 624, 627, 628, 629, 630, 631, 632, 633, 634, 635, 636, _
                            637, 638, 639, 641, 642, 643, 644, 645, 646, 647, 648, 649, 650, 651, 652, 653, 654, 659, 660, 661, _
                            662, 663, 664, 665, 666, 667, 668, 669
                        End Select
                    Else
                        sent = Define.GetName(i) & "=" & CStr(Define.IndataConfig(i))

                        If i >= 0 And i <= 143 Then
                            jj = i
                            Select Case i

                                Case 0, 77
                                    sent = Define.GetName(i) & "=" & ParaSet.MainsType_E(Define.IndataConfig(i))
                                Case 5, 8, 12, 16, 20, 24, 25, 45, 48, 51, 55, 60, 64, 68, 83, 86, 89, 92, 95, 98, 102, 106, 110, 114, 115, 119, 125, 130, 139, 140
                                    If Define.IndataConfig(i) = 0 Then
                                        sent = Define.GetName(i) & "=Disable"
                                    ElseIf Define.IndataConfig(i) = 1 Then
                                        sent = Define.GetName(i) & "=Enable"
                                    End If
                                Case 44, 121, 129, 134
                                    sent = Define.GetName(i) & "=" & ParaSet.Action_E(Define.IndataConfig(i))
                                Case 39
                                    sent = Define.GetName(i) & "=" & ParaSet.EngineType_E(Define.IndataConfig(i))

                                Case 73
                                    Select Case Val(Define.IndataConfig(i))
                                        Case 0
                                            sent = Define.GetName(i) & "=Frequency"
                                        Case 1
                                            sent = Define.GetName(i) & "=Speed"
                                        Case 2
                                            sent = Define.GetName(i) & "=Speed+Frequency"
                                        Case 3
                                            sent = Define.GetName(i) & "=Oil Pressure"
                                        Case 4
                                            sent = Define.GetName(i) & "=OP+Frequency"
                                        Case 5
                                            sent = Define.GetName(i) & "=OP+Speed"
                                        Case 6
                                            sent = Define.GetName(i) & "=OP+Speed+Frequency"
                                    End Select
                                Case 141
                                    sent = Define.GetName(i) & "=" & ParaSet.ShangDianModule_E(Define.IndataConfig(i))
                                Case 1, 2, 3, 4, 6, 7, 9, 10, 11, 13, 14, 15, 17, 18, 19, 21, 22, 23, 26, 27, 28, 29, 30, 31, 32, _
                                33, 34, 35, 36, 37, 38, 40, 41, 42, 43, 46, 47, 49, 50, 52, 53, 54, 56, 57, 58, 59, 61, 62, 63, 65, 66, _
                                67, 69, 70, 71, 72, 74, 75, 76, 78, 79, 80, 81, 82, 84, 85, 87, 88, 90, 91, 93, 94, 96, 97, 99, 100, 101, _
                                103, 104, 105, 107, 108, 109, 111, 112, 113, 116, 117, 118, 120, 122, 123, 124, 126, 127, 128, 131, 132, _
                                133, 135, 136, 137, 138, 142
                                Case 143
                                    sent = Define.GetName(i) & "=" & ParaSet.Language_E(Define.IndataConfig(i))
                            End Select

                        ElseIf i = 151 Or i = 258 Or i = 266 Then
                            Select Case i
                                Case 151
                                    jj = i - 7
                                Case 258
                                    jj = i - 113
                                Case 266
                                    jj = i - 7 - 113
                            End Select
                            If Define.IndataConfig(i) = 0 Then
                                sent = Define.GetName(i) & "=Disable"
                            ElseIf Define.IndataConfig(i) = 1 Then
                                sent = Define.GetName(i) & "=Enable"
                            End If

                        ElseIf i >= 760 And i <= 771 Then
                            jj = i - 77 - 84 - 60 - 26 - 253
                            Select Case i
                                Case 760, 762, 764, 766, 768, 770
                                    sent = Define.GetName(i) & "=" & ParaSet.OutputAv_E(Define.IndataConfig(i))
                                Case 761, 763, 765, 767, 769, 771
                                    sent = Define.GetName(i) & "=" & ParaSet.Output_E(Define.IndataConfig(i))
                            End Select
                        Else
                            Continue For
                        End If
                    End If

                    ConfigNum(jj) = sent
                Next
            End If

            ' The slots are written in ascending order, each followed by vbCrLf except the entry
            ' in the last slot. Print adds no line break of its own.
            For i = 0 To ConfigNum.GetUpperBound(0)
                If ConfigNum(i) IsNot Nothing Then
                    If i = ConfigNum.GetUpperBound(0) Then
                        Print(filenum, ConfigNum(i))
                    Else
                        Print(filenum, ConfigNum(i) & vbCrLf)
                    End If

                End If
            Next

            FileClose(filenum) '将文件关闭
        Catch ex As Exception
            ' The file is closed on failure too, and the listing is then not printed.
            FileClose(filenum) '将文件关闭
            MsgBox(Common.Info(ParaSet.info_Text.打印发生错误))
            Exit Sub
        End Try

        Try
            ' Mono's Print writes the file in UTF-8, so both languages read it back in UTF-8.
            streamToPrint = New _
              StreamReader(Application.StartupPath & "\PrintConfigHGM7XXXTemp.hgm")

            ' printFont and streamToPrint are class-level and are read by pd_PrintPage, so both
            ' must be set before pd.Print.
            printFont = New Font("Arial", 10)
            Dim pd As New PrintDocument()
            AddHandler pd.PrintPage, AddressOf pd_PrintPage
            ' PageNum restarts at 0 because pd_PrintPage adds one for each page printed.
            PageNum = 0
            ' Print raises PrintPage repeatedly until a handler call sets HasMorePages to False,
            ' and returns only then. The reader can therefore be closed right after it.
            pd.Print()
            streamToPrint.Close()
        Catch ex As Exception
            ' The reader is closed before the error message, which releases the temporary file.
            streamToPrint.Close()
            MsgBox(Common.Info(ParaSet.info_Text.打印发生错误))
            Exit Sub

        End Try
    End Sub

    ''' <summary>Draws the next page of streamToPrint, one line of printFont after another.</summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        ' GetHeight with the page Graphics gives the line spacing in that Graphics' units. It is
        ' used as the step between lines and as the divisor for how many lines fit.
        Dim LineHeight As Single = printFont.GetHeight(ev.Graphics)
        ' Mono's printer Graphics draws in points (1/72 in) whatever its PageUnit, while MarginBounds
        ' and LineHeight are in hundredths of an inch.
        Dim Unit As Single = IIf(Type.GetType("Mono.Runtime") Is Nothing, 1, 72 / 100)
        ' Count is the number of lines drawn on this page.
        Dim Count As Integer = 0
        ' Reading resumes where the previous page stopped, because streamToPrint stays open
        ' between calls.
        Dim Line As String = streamToPrint.ReadLine()
        While Line IsNot Nothing
            ' Example on Mono: Top 100, Count 2 and LineHeight 16 give (100 + 32) * 0.72 = 95.04
            ' points. Elsewhere Unit is 1 and the y is 132.
            ev.Graphics.DrawString(Line, printFont, Brushes.Black, ev.MarginBounds.Left * Unit, (ev.MarginBounds.Top + Count * LineHeight) * Unit)
            Count += 1
            ' The page holds Int(MarginBounds.Height / LineHeight) lines; a height of 900 with a
            ' line height of 16 gives Int(56.25) = 56. The check comes after drawing and before
            ' the next ReadLine, so no line that has been read is lost between pages. If
            ' LineHeight exceeds the height, the limit is 0, but one line is still drawn per page.
            If Count >= Int(ev.MarginBounds.Height / LineHeight) Then Exit While
            Line = streamToPrint.ReadLine()
        End While
        ' Counts the pages printed in this run.
        PageNum += 1
        ' Peek returns -1 once the reader is at its end. A page that ends exactly on the last line
        ' therefore does not ask for an empty extra page.
        ev.HasMorePages = streamToPrint.Peek() >= 0
    End Sub
#End Region

End Class
#End Region
