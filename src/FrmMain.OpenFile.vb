Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.String
Imports System.Math


Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        Dim f As Double
        Dim Addr As UShort
        Dim FileName As String
        Dim TemName As String
        Dim arrCurrent As UShort
        Dim arrFile As Integer
        Dim ValTotal As String = ""
        Dim i As UShort
        Dim ints As UShort
        Dim openDia As New OpenFileDialog            ' 定义一个文件操作对话框实例
        ' IndataConfig and Config_string are saved before anything is read, so BadValue can undo a
        ' partial load.
        Dim OldConfig() As UShort = IndataConfig.Clone(), OldStrings As _Config_string = Config_string
        Addr = 0
        arrCurrent = 0
        TemName = ""
        ints = 0
        i = 0
        openDia.Filter = "config.hgm|*.hgm"
        openDia.InitialDirectory = IO.Directory.GetCurrentDirectory
        If openDia.ShowDialog(Me) = vbOK Then
            FileName = openDia.FileName

            ToolStripTextBox4.Text = FileName
            ToolStripTextBox4.Visible = True

            ToolStripLabel4.Text = IIf(InitValue(1) = 1, "Config File:", "配置文件：")
            ToolStripLabel4.Visible = True

            ' FreeFile gives a file number not yet in use for the first pass, which only reads the
            ' header.
            arrFile = FreeFile
            FileOpen(arrFile, FileName, OpenMode.Input)
            While Not EOF(arrFile)
                Input(arrFile, TemName)
                ' Keeps only the text after the first "=", or the whole token when it has none,
                ' since IndexOf then gives -1 and the substring starts at 0.
                TemName = TemName.Substring(TemName.IndexOf("=") + 1)
                ' Leading "Ver" tokens set the format version f from the three characters after
                ' "Ver", so "Ver2.0" gives f = 2. The first other token is the device name and
                ' ends this pass.
                If Mid(TemName, 1, 3) = "Ver" Then
                    f = Val(Mid(TemName, 4, 3))
                Else
                    ValTotal = TemName
                    Exit While
                End If
            End While

            ' ints counts the header tokens the second pass skips besides the name: 0 without a
            ' version token and 1 with one.
            If f > 0 Then
                
                ints = ints + 1
            End If

            FileClose(arrFile)

            ' The file is loaded only when its name token matches DisplayName. Otherwise the type
            ' error is shown and nothing is changed.
            If ValTotal = DisplayName Then
                InitValue(0) = "HGM7210"
                FreshMenuSelect(InitValue(0), False)

                ' The file is reopened so that the second pass starts again from the first token.
                arrFile = FreeFile
                FileOpen(arrFile, FileName, OpenMode.Input)
                ' A value that is not a whole number from 0 to 65535 refuses the file at BadValue.
                On Error GoTo BadValue
                While Not EOF(arrFile)
                    Input(arrFile, TemName)
                    TemName = TemName.Substring(TemName.IndexOf("=") + 1)
                    ' Skips the header. arrCurrent runs from 0 to ints, so one token is dropped
                    ' without a version and two with one.
                    If arrCurrent <= ints Then
                        arrCurrent = arrCurrent + 1
                        Continue While
                    End If

                    ' Only version 2 and later carry label text. Older files set every label to
                    ' empty and store the token as a number.
                    If f >= 2 Then
                        ValTotal = TemName
                    Else

                        ValTotal = ""
                    End If

                    i = 0

                    ' In version 2 files the entry read at address 277 goes to 353 instead. The
                    ' entries after it continue from 354.
                    If f = 2 And Addr = 277 Then '修改 HGM7110无维护报警
                        Addr = 277 + 76
                    End If

                    ' Each label address sets i = 9. The label token then takes up its address
                    ' plus the next nine, with no number stored there.
                    Select Case Addr
                        Case HGM7200_Config_Sensor.传感器1字符串 'gfline paraset
                            Config_string.传感器1字符串 = ValTotal
                            i = 9
                        Case HGM7200_Config_Sensor.传感器2字符串
                            Config_string.传感器2字符串 = ValTotal
                            i = 9
                        Case HGM7200_Config_Sensor.传感器3字符串
                            Config_string.传感器3字符串 = ValTotal
                            i = 9
                        Case HGM7200_Config_Sensor.传感器4字符串
                            Config_string.传感器4字符串 = ValTotal
                            i = 9
                        Case HGM7200_Config_Sensor.传感器5字符串
                            Config_string.传感器5字符串 = ValTotal
                            i = 9
                        Case 585
                            Config_string.开关量输入口1显示字符串 = ValTotal
                            i = 9
                        Case 600
                            Config_string.开关量输入口2显示字符串 = ValTotal
                            i = 9
                        Case 615
                            Config_string.开关量输入口3显示字符串 = ValTotal
                            i = 9
                        Case 630
                            Config_string.开关量输入口4显示字符串 = ValTotal
                            i = 9
                        Case 645
                            Config_string.开关量输入口5显示字符串 = ValTotal
                            i = 9
                        Case 660
                            Config_string.开关量输入口6显示字符串 = ValTotal
                            i = 9
                        Case 675
                            Config_string.开关量输入口7显示字符串 = ValTotal
                            i = 9
                        Case 690
                            Config_string.开关量输入口8显示字符串 = ValTotal
                            i = 9
                        Case 705
                            Config_string.开关量输入口9显示字符串 = ValTotal
                            i = 9
                        Case 720
                            Config_string.开关量输入口10显示字符串 = ValTotal
                            i = 9
                        Case 735
                            Config_string.开关量输入口11显示字符串 = ValTotal
                            i = 9
                        Case 750
                            Config_string.开关量输入口12显示字符串 = ValTotal
                            i = 9
                        Case 343
                            Config_string.维护报警显示字符串 = ValTotal
                            i = 9
                        Case Else
                    End Select
                    ' For version 2 and later, a label moves Addr on by 10 in all, for example 585
                    ' to 595. A plain value is stored at Addr and moves it on by 1.
                    If f >= 2 Then
                        Addr = Addr + i
                        If i = 0 Then
                            IndataConfig(Addr) = CUShort(TemName)
                        End If
                    Else
                        ' Before version 2, every token is stored as a number, including those at
                        ' label addresses.
                        IndataConfig(Addr) = CUShort(TemName)
                    End If

                    Addr = Addr + 1 '读取数据
                End While
                ' Any run-time error inside the loop, not only a failed conversion, goes to
                ' BadValue.
                On Error GoTo 0

                FileClose(arrFile)

                ' fr is hidden and shown again while ReadWriteFlag is set, so it redisplays the
                ' loaded values.
                ReadWriteFlag = True
                fr.Enabled = False
                fr.Visible = False
                fr.Visible = True
                fr.Enabled = True
                ReadWriteFlag = False ' reloaded once; later enable changes store the edits
            Else
                MsgBox(Common.Info(ParaSet.info_Text.文件类型错误), MsgBoxStyle.Exclamation, Common.Info(ParaSet.info_Text.提示))
                FileClose(arrFile)
                Exit Sub

            End If

        End If
        ' Keeps the normal path from falling into the BadValue handler below.
        Exit Sub
BadValue:
        ' The file is closed and the values and labels it had loaded are put back.
        FileClose(arrFile)
        ' The snapshots taken before the dialog are put back, so IndataConfig and Config_string
        ' hold their earlier contents again.
        OldConfig.CopyTo(IndataConfig, 0) : Config_string = OldStrings
        MsgBox(Common.Info(ParaSet.info_Text.文件类型错误), MsgBoxStyle.Exclamation, Common.Info(ParaSet.info_Text.提示))
    End Sub


    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    
    ''' <summary>
    ''' fr is closed before the tree changes. The chosen top node, in either language, is expanded
    ''' and its two siblings are collapsed. Any other node leaves the expansion as it is. Last, the
    ''' node text is passed to TreeViewEvents.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        fr.Close()

        Select Case e.Node.Text
            Case "模块配置", "Edit Config"
                TreeView1.Nodes(0).Expand()
                TreeView1.Nodes(1).Collapse()
                TreeView1.Nodes(2).Collapse()
            Case "模块监控", "Module Monitoring"
                TreeView1.Nodes(0).Collapse()
                TreeView1.Nodes(1).Expand()
                TreeView1.Nodes(2).Collapse()
            Case "模块校准", "Module Adjust"
                TreeView1.Nodes(0).Collapse()
                TreeView1.Nodes(1).Collapse()
                TreeView1.Nodes(2).Expand()
        End Select

        TreeViewEvents(e.Node.Text)

    End Sub
End Class
