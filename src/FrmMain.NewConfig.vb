' Starts a new configuration for a chosen controller model and dispatches File > New to the
' handler for the model currently loaded. Each model handler asks for confirmation and then closes
' Define.fr. It stores the model name in Define.InitValue(0), rebuilds the defaults and copies
' Define.InitConfig over Define.IndataConfig. It then resets the title, menus and tree. Printing
' clears Define.ReadWriteFlag, refreshes names through Initial_Value.Fun_Name_init and calls
' PrintConfig.
Imports System.Windows.Forms

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Sub HGM7110AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HGM7110AToolStripMenuItem.Click, HGM7110AToolStripMenuItem2.Click
        Dim mKey As MsgBoxResult = MsgBox(Common.Info(ParaSet.info_Text.新建), MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, Common.Info(ParaSet.info_Text.警告))
        ' Cancel leaves the loaded configuration and the open Define.fr untouched.
        If mKey = MsgBoxResult.Ok Then
            Define.fr.Close()
            Define.InitValue(0) = "HGM7110A"
            ' The defaults must be rebuilt before the copy below, which reads Define.InitConfig;
            ' CopyTo at index 0 needs Define.IndataConfig to be at least as long.
            Initial_Value.IndataConfig_Init()
            Define.InitConfig.CopyTo(Define.IndataConfig, 0)
            Me.Text = Define.InitValue(0)

            Me.ToolStripTextBox4.Visible = False
            Me.ToolStripLabel4.Visible = False
            ' The False argument is passed unchanged to Common.FreshMenuSelect, with the model
            ' name just stored.
            Common.FreshMenuSelect(Define.InitValue(0), False)
            Me.ToolStripTextBox4.Text = ""
            Me.TreeLanguage()

            Me.TreeView1.Nodes(0).Expand()
            ' This assumes TreeLanguage left the first root node with at least one child, or
            ' indexing Nodes(0) throws.
            Me.TreeView1.SelectedNode = Me.TreeView1.Nodes(0).Nodes(0)

        End If
    End Sub
    ''' <summary>File > New and the toolbar's New button: a new configuration of the current model.</summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewToolStripMenuItem.Click, ToolStripSplitButton2.Click
        ' A model name matching no case does nothing. The first four cases pass a model's menu
        ' item as sender instead of the clicked control.
        Select Case Define.InitValue(0)
            Case C_Type.HGM7110 : HGM7110ToolStripMenuItem1_Click(HGM7110ToolStripMenuItem2, e)
            Case C_Type.HGM7120 : HGM7110ToolStripMenuItem1_Click(HGM7120ToolStripMenuItem2, e)
            Case C_Type.HGM7210 : HGM7220ToolStripMenuItem1_Click(HGM7210ToolStripMenuItem, e)
            Case C_Type.HGM7220 : HGM7220ToolStripMenuItem1_Click(HGM7220ToolStripMenuItem, e)
            Case C_Type.HGM7110A : HGM7110AToolStripMenuItem_Click(sender, e)
            Case C_Type.HGM7120A : HGM7120AToolStripMenuItem_Click(sender, e)
            Case C_Type.HGM7110DC : HGM7110DCToolStripMenuItem1_Click(sender, e)
        End Select
    End Sub

    Private Sub 系统工具TToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 系统工具TToolStripMenuItem.Click
        ' The translation form is shown modeless with this form as its owner.
        Frm_Translate.Show(Me)
    End Sub

#Region "7120"
    Private Sub HGM7120AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HGM7120AToolStripMenuItem.Click, HGM7120AToolStripMenuItem2.Click
        Dim mKey As MsgBoxResult = MsgBox(Common.Info(ParaSet.info_Text.新建), MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, Common.Info(ParaSet.info_Text.警告))
        If mKey = MsgBoxResult.Ok Then
            Define.fr.Close()
            Define.InitValue(0) = "HGM7120A"
            Initial_Value.IndataConfig_Init()
            Define.InitConfig.CopyTo(Define.IndataConfig, 0)
            Me.Text = Define.InitValue(0)

            Me.ToolStripTextBox4.Visible = False
            Me.ToolStripLabel4.Visible = False
            Common.FreshMenuSelect(Define.InitValue(0), False)
            Me.ToolStripTextBox4.Text = ""
            Me.TreeLanguage()

            Me.TreeView1.Nodes(0).Expand()
            Me.TreeView1.SelectedNode = Me.TreeView1.Nodes(0).Nodes(0)

        End If
    End Sub
#End Region
#Region "7110dc"
    Private Sub HGM7110DCToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HGM7110DCToolStripMenuItem.Click, HGM7110DCToolStripMenuItem2.Click
        Dim mKey As MsgBoxResult = MsgBox(Common.Info(ParaSet.info_Text.新建), MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, Common.Info(ParaSet.info_Text.警告))
        If mKey = MsgBoxResult.Ok Then
            Define.fr.Close()
            ' The stored name has a hyphen, and the same literal is passed to FreshMenuSelect
            ' below.
            Define.InitValue(0) = "HGM7110-DC"
            Initial_Value.IndataConfig_Init()
            Define.InitConfig.CopyTo(Define.IndataConfig, 0)
            Me.Text = Define.InitValue(0)

            Me.ToolStripTextBox4.Visible = False
            Me.ToolStripLabel4.Visible = False
            Common.FreshMenuSelect("HGM7110-DC", False)
            Me.ToolStripTextBox4.Text = ""
            Me.TreeLanguage()

            Me.TreeView1.Nodes(0).Expand()
            Me.TreeView1.SelectedNode = Me.TreeView1.Nodes(0).Nodes(0)

        End If
    End Sub
#End Region

    Private Sub 打印PToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 打印PToolStripMenuItem.Click
        Define.ReadWriteFlag = False
        ' Define.fr is disabled and then at once re-enabled before printing.
        Define.fr.Enabled = False
        Define.fr.Enabled = True

        ' Names are initialized first so PrintConfig runs after them.
        Initial_Value.Fun_Name_init()
        PrintConfig()

    End Sub

End Class
