' Test helper: runs every test body on one UI thread (the program's forms, timers and message
' loop live there), answers the message boxes the program shows and keeps their texts.
Imports System.Collections.Concurrent
Imports System.Threading

Public Module Ui
    Private ReadOnly Work As New BlockingCollection(Of System.Action)
    Private ReadOnly Worker As Thread = StartWorker()
    ''' <summary>The message box texts shown since the last Clear.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The button the next message boxes are answered with.</summary>
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>Called for each other modal window open, to fill it in and close it.</summary>
    Public OnDialog As System.Action(Of Form)
    Private InDialog As Boolean

    Private Function StartWorker() As Thread
        Dim T As New Thread(Sub()
                                Dim Closer As New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
                                AddHandler Closer.Tick, AddressOf CloseMessageBoxes
                                For Each Item As System.Action In Work.GetConsumingEnumerable()
                                    Item()
                                Next
                            End Sub) With {.IsBackground = True}
        T.SetApartmentState(ApartmentState.STA)
        T.Start()
        Return T
    End Function

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Box.GetType().Name = "MessageBoxForm" AndAlso Box.Visible Then
                Messages.Add(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box))
                Box.DialogResult = Answer
            ElseIf Box.Modal AndAlso OnDialog IsNot Nothing AndAlso Not InDialog Then
                ' Run from the message loop, not inside this Tick, so that message boxes the
                ' dialog raises are answered too.
                InDialog = True
                Box.BeginInvoke(Sub()
                                    Try
                                        OnDialog(Box)
                                    Finally
                                        InDialog = False
                                    End Try
                                End Sub)
            End If
        Next
    End Sub

    ''' <summary>Runs Body on the UI thread and passes on its failure.</summary>
    Public Sub Run(ByVal Body As System.Action)
        Dim Failure As Exception = Nothing
        Using Done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             Body()
                         Catch ex As Exception
                             Failure = ex
                         Finally
                             Done.Set()
                         End Try
                     End Sub)
            Done.Wait()
        End Using
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    ''' <summary>Pumps the message loop (so TmrMain steps HGM7200_Main) until Done or the time is up.</summary>
    Public Function Pump(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Double = 20) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        While Now < Until
            If Done() Then Return True
            Application.DoEvents()
            Thread.Sleep(5)
        End While
        Return Done()
    End Function

    ''' <summary>The first control of type T under Parent that Test accepts.</summary>
    Public Function Find(Of T As Control)(ByVal Parent As Control, ByVal Test As Func(Of T, Boolean)) As T
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is T AndAlso Test(CType(Child, T)) Then Return CType(Child, T)
            Dim Found As T = Find(Of T)(Child, Test)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

    ''' <summary>The page the program opened at start.</summary>
    Public StartPage As Form

    ''' <summary>The USB link the program keeps open; set to Nothing, the next exchange connects anew.</summary>
    Public ReadOnly UsbLink As Reflection.FieldInfo = GetType(FrmMain).Assembly.GetType("HGM7X00.USB_HID").GetField("Link", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)

    ''' <summary>The model items of the Options menu, one for each model.</summary>
    Public Function ModelItems(ByVal F As FrmMain) As ToolStripMenuItem()
        Return {F.HGM7110MenuItem, F.HGM7120MenuItem, F.HGM7210MenuItem, F.HGM7220MenuItem,
                F.HGM7110AToolStripMenuItem2, F.HGM7120AToolStripMenuItem2, F.HGM7110DCToolStripMenuItem2}
    End Function

    ''' <summary>The program's main window, started once as the program starts it.</summary>
    Public Function MainWindow() As FrmMain
        Dim Form As FrmMain = HGM7X00.My.MyProject.Forms.FrmMain
        If Not Form.Visible Then
            Form.Show()
            StartPage = fr
            Pump(Function() Not ComData_Err And Not Com_Err And RealTimeData(170) <> 0, 30)
        End If
        Return Form
    End Function
End Module
