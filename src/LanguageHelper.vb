Imports System.ComponentModel
Imports System.Globalization

''' <summary>Switches the user-interface language of a form at run time.</summary>
Public Class LanguageHelper
    ''' <summary>
    ''' Sets the UI culture and reads the texts and tooltips of the form, its controls and its menu
    ''' and tool items again from the form's resources in that culture.
    ''' </summary>
    Public Shared Sub SetLanguage(ByVal LanguageName As String, ByVal Form As Form)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(LanguageName)
        Dim Resources As New ComponentResourceManager(Form.GetType())
        ApplyText(Resources, Form, "$this")
        ApplyControls(Resources, Form)
    End Sub

    Private Shared Sub ApplyControls(ByVal Resources As ComponentResourceManager, ByVal Parent As Control)
        For Each Child As Control In Parent.Controls
            ApplyText(Resources, Child, Child.Name)
            If TypeOf Child Is ToolStrip Then ApplyItems(Resources, CType(Child, ToolStrip).Items)
            ApplyControls(Resources, Child)
        Next
    End Sub

    Private Shared Sub ApplyItems(ByVal Resources As ComponentResourceManager, ByVal Items As ToolStripItemCollection)
        For Each Item As ToolStripItem In Items
            ' A hosted box holds what the user entered (the module address), not a text of the language.
            If Not TypeOf Item Is ToolStripControlHost Then ApplyText(Resources, Item, Item.Name)
            ApplyTip(Resources, Item)
            If TypeOf Item Is ToolStripDropDownItem Then ApplyItems(Resources, CType(Item, ToolStripDropDownItem).DropDownItems)
        Next
    End Sub

    Private Shared Sub ApplyText(ByVal Resources As ComponentResourceManager, ByVal Target As Object, ByVal Name As String)
        Dim Text As String = Resources.GetString(Name & ".Text")
        If Text IsNot Nothing Then Target.Text = Text
    End Sub

    Private Shared Sub ApplyTip(ByVal Resources As ComponentResourceManager, ByVal Item As ToolStripItem)
        Dim Tip As String = Resources.GetString(Item.Name & ".ToolTipText")
        If Tip IsNot Nothing Then Item.ToolTipText = Tip
    End Sub
End Class
