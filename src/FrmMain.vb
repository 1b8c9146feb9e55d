Imports System.IO
Imports System.IO.Ports

Partial Public Class FrmMain
    Dim LFlag As Boolean = False       '表示是否在读PC下位机,WINCE再上传的数据
    Dim PNodeIndex As Integer     '选中的父节点
    Dim ChildIndex As Integer     '选中的子节点
    Dim NetErr As Boolean = False    '网络故障指示，正常情况下是 FALSE
#Region "打印用的字段"
    Private printFont As Font
    Private streamToPrintTemp As StreamReader
    Private streamToPrint As StreamReader
    Private PageNum As Integer
#End Region
    ''' <summary>
    ''' InitializeComponent must run first in the constructor, because the designer's WithEvents
    ''' controls stay Nothing until it does.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
End Class
