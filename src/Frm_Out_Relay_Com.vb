''' <summary>
''' Lets the user edit the custom combination output settings for one pair of combination outputs,
''' with the pair chosen by the form's caption, by mapping twelve combo boxes onto entries of
''' Define.IndataConfig. Load fills six valid-type boxes from ParaSet.Av_* and six content boxes
''' from a list picked by language and controller model, then calls ReadValue to show the stored
''' values. ReadValue and WriteValue walk the boxes in the same order and find each box's entry by
''' parsing a HGM7200_Config_Output member name built from the combination number, offset from
''' HGM7200_PY11. Selections go back into IndataConfig when Enabled changes while
''' Define.ReadWriteFlag is False, and when the form closes.
''' </summary>
Public Class Frm_Out_Relay_Com

    '-------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------
    Private Sub Frm_Out_Relay_Com_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged '有效改变
        ' Define.ReadWriteFlag picks the direction on every Enabled toggle: True reloads the boxes
        ' from IndataConfig, False stores the boxes back into it.
        If Define.ReadWriteFlag Then ReadValue() Else WriteValue()
    End Sub
    '-------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------
    Private Sub Frm_Out_Relay_Com_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed '窗体关闭
        ' Closing always stores the current selections, so edits reach IndataConfig even if
        ' Enabled never changed.
        WriteValue()
    End Sub
    '-------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------
    Private Sub Frm_Out_Relay_Com_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load '窗体初始加载
        ' Both arrays must list the boxes in the same order as in ReadValue and WriteValue, since
        ' a box's position decides which config entry it shows.
        Dim S_Av() As ComboBox = New ComboBox() {ComboBox33, ComboBox34, ComboBox35, ComboBox36, ComboBox37, ComboBox38}
        Dim S_Output() As ComboBox = New ComboBox() {ComboBox57, ComboBox58, ComboBox59, ComboBox60, ComboBox61, ComboBox62}

        Dim Cur_S_Av As ComboBox
        Dim Cur_S_Output As ComboBox
        ' InitValue(1) selects the language: 0 Chinese, 1 English; any other value adds no items
        ' to any box.
        If Define.InitValue(1) = 0 Then '初始化中文
            For Each Cur_S_Av In S_Av
                Cur_S_Av.Items.AddRange(ParaSet.Av_C)
            Next

            For Each Cur_S_Output In S_Output
                ' The model string in InitValue(0) picks the content list, and HGM7120A is named
                ' because it does not end in "20". These lines overwrite entries of the shared
                ' ParaSet.Output_C array, so the model-specific labels stay in it for any later
                ' reader. They run again for each of the six boxes with the same values. A model
                ' matching no branch leaves the content boxes empty.
                If Define.InitValue(0).EndsWith("20") Or Define.InitValue(0) = "HGM7120A" Then
                    ParaSet.Output_C(31) = "031 市电合闸输出"
                    ParaSet.Output_C(46) = "046 市电正常输出"
                    ParaSet.Output_C(125) = "125 无市电"
                    ParaSet.Output_C(126) = "126 市电过频"
                    ParaSet.Output_C(127) = "127 市电过压"
                    ParaSet.Output_C(128) = "128 市电欠频"
                    ParaSet.Output_C(129) = "129 市电欠压"
                    ParaSet.Output_C(130) = "130 市电相序错误"
                    ParaSet.Output_C(131) = "131 市电缺相"
                    ParaSet.Output_C(232) = "232 系统在手动试机模式"
                    ParaSet.Output_C(235) = "235 市电带载指示"
                    Cur_S_Output.Items.AddRange(ParaSet.Output_C)
                ElseIf Define.InitValue(0).EndsWith("10") Or Define.InitValue(0) = "HGM7110A" Then
                    ParaSet.Output_C(31) = "031 保留"
                    ParaSet.Output_C(46) = "046 保留"
                    ParaSet.Output_C(125) = "125 保留"
                    ParaSet.Output_C(126) = "126 保留"
                    ParaSet.Output_C(127) = "127 保留"
                    ParaSet.Output_C(128) = "128 保留"
                    ParaSet.Output_C(129) = "129 保留"
                    ParaSet.Output_C(130) = "130 保留"
                    ParaSet.Output_C(131) = "131 保留"
                    ParaSet.Output_C(232) = "232 保留"
                    ParaSet.Output_C(235) = "235 保留"
                    Cur_S_Output.Items.AddRange(ParaSet.Output_C)
                ElseIf Define.InitValue(0).EndsWith("DC") Then
                    Cur_S_Output.Items.AddRange(ParaSet.Output7110DC_C)
                End If
            Next
        ElseIf Define.InitValue(1) = 1 Then '初始化英文
            For Each Cur_S_Av In S_Av
                Cur_S_Av.Items.AddRange(ParaSet.Av_E)
            Next
            For Each Cur_S_Output In S_Output
                ' Same model selection as the Chinese branch, patching the shared ParaSet.Output_E
                ' array instead.
                If Define.InitValue(0).EndsWith("20") Or Define.InitValue(0) = "HGM7120A" Then
                    ParaSet.Output_E(31) = "031 Close Mains"
                    ParaSet.Output_E(46) = "046 Mains OK"
                    ParaSet.Output_E(125) = "125 Mains Inactive"
                    ParaSet.Output_E(126) = "126 Mains Over Freq"
                    ParaSet.Output_E(127) = "127 Mains Over Volt"
                    ParaSet.Output_E(128) = "128 Mains Under Freq"
                    ParaSet.Output_E(129) = "129 Mains Under Volt"
                    ParaSet.Output_E(130) = "130 Mains Reverse Phase"
                    ParaSet.Output_E(131) = "131 Mains Loss Of Phase"
                    ParaSet.Output_E(232) = "232 In Manual Test Mode"
                    ParaSet.Output_E(235) = "235 Mains on load"
                    Cur_S_Output.Items.AddRange(ParaSet.Output_E)
                ElseIf Define.InitValue(0).EndsWith("10") Or Define.InitValue(0) = "HGM7110A" Then
                    ParaSet.Output_E(31) = "031 Reserved"
                    ParaSet.Output_E(46) = "046 Reserved"
                    ParaSet.Output_E(125) = "125 Reserved"
                    ParaSet.Output_E(126) = "126 Reserved"
                    ParaSet.Output_E(127) = "127 Reserved"
                    ParaSet.Output_E(128) = "128 Reserved"
                    ParaSet.Output_E(129) = "129 Reserved"
                    ParaSet.Output_E(130) = "130 Reserved"
                    ParaSet.Output_E(131) = "131 Reserved"
                    ParaSet.Output_E(232) = "232 Reserved"
                    ParaSet.Output_E(235) = "235 Reserved"
                    Cur_S_Output.Items.AddRange(ParaSet.Output_E)
                ElseIf Define.InitValue(0).EndsWith("DC") Then
                    Cur_S_Output.Items.AddRange(ParaSet.Output7110DC_E)
                End If
            Next
        End If
        ' Items must be loaded before ReadValue, because setting a SelectedIndex past the item
        ' count throws.
        ReadValue()
    End Sub
    '读取值
    Private Sub ReadValue()
        Dim S_Av() As ComboBox = New ComboBox() {ComboBox33, ComboBox34, ComboBox35, ComboBox36, ComboBox37, ComboBox38}
        Dim S_Output() As ComboBox = New ComboBox() {ComboBox57, ComboBox58, ComboBox59, ComboBox60, ComboBox61, ComboBox62}
        Dim i As Integer
        Dim PoinS_Av As Integer
        Dim PoinS_Input As Integer
        Dim PoinS_Output As Integer

        Dim Cur_S As ComboBox
        ' The caption selects the combination pair: 1-2 starts the counters at 0, 3-4 at 2 and 5-6
        ' at 4. A caption matching none leaves them at 0, the same as 1-2.
        Select Case Me.Text
            Case "自定义组合输出1-2", "UserCombiOutput1-2"
                PoinS_Av = 0
                PoinS_Input = 0
                PoinS_Output = 0
            Case "自定义组合输出3-4", "UserCombiOutput3-4"
                PoinS_Av = 2
                PoinS_Input = 2
                PoinS_Output = 2
            Case "自定义组合输出5-6", "UserCombiOutput5-6"
                PoinS_Av = 4
                PoinS_Input = 4
                PoinS_Output = 4
        End Select
        Try
            i = 0
            For Each Cur_S In S_Av
                i += 1
                ' Boxes cycle in threes: i mod 3 giving 1, 2 and 0 selects the first OR input, the
                ' second OR input and the AND slot. Each counter rises once per group, so all
                ' three carry the same combination number. Example with caption 3-4: i=1..3 use
                ' combination 3 and i=4..6 use combination 4, so i=4 reads the entry named
                ' 自定义组合输出配置内容4或输出1有效类型.
                If i Mod 3 = 1 Then
                    PoinS_Av += 1
                    ' Enum.Parse turns the built name into a HGM7200_Config_Output member whose
                    ' value is added to HGM7200_PY11 as an index. An unknown name throws
                    ' ArgumentException.
                    Cur_S.SelectedIndex = Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Av & "或输出1有效类型")))
                End If
                If i Mod 3 = 2 Then
                    PoinS_Input += 1
                    Cur_S.SelectedIndex = Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Input & "或输出2有效类型")))
                End If
                If i Mod 3 = 0 Then
                    PoinS_Output += 1
                    Cur_S.SelectedIndex = Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Output & "与输出有效类型")))
                End If
            Next
            ' The counters are reset because the first loop advanced each one by two.
            i = 0
            '输出变量初始化
            Select Case Me.Text
                Case "自定义组合输出1-2", "UserCombiOutput1-2"
                    PoinS_Av = 0
                    PoinS_Input = 0
                    PoinS_Output = 0
                Case "自定义组合输出3-4", "UserCombiOutput3-4"
                    PoinS_Av = 2
                    PoinS_Input = 2
                    PoinS_Output = 2
                Case "自定义组合输出5-6", "UserCombiOutput5-6"
                    PoinS_Av = 4
                    PoinS_Input = 4
                    PoinS_Output = 4
            End Select
            ' The second pass fills the content boxes ComboBox57-62 from the matching 内容 entries,
            ' using the same three-slot cycle.
            For Each Cur_S In S_Output
                i += 1
                If i Mod 3 = 1 Then
                    PoinS_Av += 1
                    Cur_S.SelectedIndex = Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Av & "或输出1内容")))
                End If
                If i Mod 3 = 2 Then
                    PoinS_Input += 1
                    Cur_S.SelectedIndex = Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Input & "或输出2内容")))
                End If
                If i Mod 3 = 0 Then
                    PoinS_Output += 1
                    Cur_S.SelectedIndex = Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Output & "与输出内容")))
                End If
            Next
        Catch ex As Exception
            ' Any failure, whether an unknown enum name or a stored value beyond a box's item
            ' count, stops the remaining assignments, so boxes after the failing one keep their
            ' previous selection.
            MsgBox(Me.Text & "   " & Info(info_Text.读取配置数据错误))
        End Try
    End Sub
    '写入参数---------------------------
    Public Sub WriteValue()
        ' Mirrors ReadValue with the same box order and counter scheme, and S_Input here holds the
        ' same content boxes that ReadValue calls S_Output. There is no Try, so a failed
        ' Enum.Parse propagates to the caller, including the FormClosed and EnabledChanged
        ' handlers.
        Dim S_Av() As ComboBox = New ComboBox() {ComboBox33, ComboBox34, ComboBox35, ComboBox36, ComboBox37, ComboBox38}
        Dim S_Input() As ComboBox = New ComboBox() {ComboBox57, ComboBox58, ComboBox59, ComboBox60, ComboBox61, ComboBox62}

        Dim PoinS_Av As Integer
        Dim PoinS_Input As Integer
        Dim PoinS_Output As Integer
        Dim i As Integer
        Dim Cur_S As ComboBox
        i = 0
        '输出变量初始化
        Select Case Me.Text
            Case "自定义组合输出1-2", "UserCombiOutput1-2"
                PoinS_Av = 0
                PoinS_Input = 0
                PoinS_Output = 0
            Case "自定义组合输出3-4", "UserCombiOutput3-4"
                PoinS_Av = 2
                PoinS_Input = 2
                PoinS_Output = 2
            Case "自定义组合输出5-6", "UserCombiOutput5-6"
                PoinS_Av = 4
                PoinS_Input = 4
                PoinS_Output = 4
        End Select
        ' Each box stores its SelectedIndex as the value, so an item's position in its list is
        ' exactly what lands in IndataConfig.
        For Each Cur_S In S_Av
            i += 1
            If i Mod 3 = 1 Then
                PoinS_Av += 1
                ' An unselected combo (SelectedIndex -1, after a failed read) keeps the stored value.
                If Cur_S.SelectedIndex >= 0 Then Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Av & "或输出1有效类型"))) = Cur_S.SelectedIndex
            End If
            If i Mod 3 = 2 Then
                PoinS_Input += 1
                If Cur_S.SelectedIndex >= 0 Then Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Input & "或输出2有效类型"))) = Cur_S.SelectedIndex
            End If
            If i Mod 3 = 0 Then
                PoinS_Output += 1
                If Cur_S.SelectedIndex >= 0 Then Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Output & "与输出有效类型"))) = Cur_S.SelectedIndex
            End If
        Next

        ' The counters are reset here because the first loop left each one two higher.
        i = 0
        '输出变量初始化
        Select Case Me.Text
            Case "自定义组合输出1-2", "UserCombiOutput1-2"
                PoinS_Av = 0
                PoinS_Input = 0
                PoinS_Output = 0
            Case "自定义组合输出3-4", "UserCombiOutput3-4"
                PoinS_Av = 2
                PoinS_Input = 2
                PoinS_Output = 2
            Case "自定义组合输出5-6", "UserCombiOutput5-6"
                PoinS_Av = 4
                PoinS_Input = 4
                PoinS_Output = 4
        End Select
        ' Content boxes write to the 内容 entries. An exception stops the loop, leaving the entries
        ' written before it already updated.
        For Each Cur_S In S_Input
            i += 1
            If i Mod 3 = 1 Then
                PoinS_Av += 1
                If Cur_S.SelectedIndex >= 0 Then Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Av & "或输出1内容"))) = Cur_S.SelectedIndex
            End If
            If i Mod 3 = 2 Then
                PoinS_Input += 1
                If Cur_S.SelectedIndex >= 0 Then Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Input & "或输出2内容"))) = Cur_S.SelectedIndex
            End If
            If i Mod 3 = 0 Then
                PoinS_Output += 1
                If Cur_S.SelectedIndex >= 0 Then Define.IndataConfig(HGM7200_PY11 + CInt([Enum].Parse(GetType(HGM7200_Config_Output), "自定义组合输出配置内容" & PoinS_Output & "与输出内容"))) = Cur_S.SelectedIndex
            End If
        Next
    End Sub
End Class
