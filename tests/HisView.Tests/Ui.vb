Imports System.Reflection

''' <summary>
''' Runs the program's forms on one thread with its own message loop, as the program does (My.Forms
''' keeps one frmMain a thread), and answers the message boxes that a job shows.
''' </summary>
Public Module Ui

    Private ctx As Control

    Private Sub EnsureStarted()
        If ctx IsNot Nothing Then Return
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                Dim c As New Control()
                                c.CreateControl()
                                Dim h As IntPtr = c.Handle
                                ctx = c
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    Public Function Run(Of T)(f As Func(Of T)) As T
        EnsureStarted()
        Return CType(ctx.Invoke(f), T)
    End Function

    Public Sub Run(a As Action)
        EnsureStarted()
        ctx.Invoke(a)
    End Sub

    ''' <summary>Starts a on the UI thread without waiting for it: for a job that shows a modal box.</summary>
    Public Function Start(a As Action) As IAsyncResult
        EnsureStarted()
        Return ctx.BeginInvoke(a)
    End Function

    Public Sub Wait(job As IAsyncResult, Optional timeoutMs As Integer = 120000)
        Assert.True(job.AsyncWaitHandle.WaitOne(timeoutMs), "the job did not end")
        ctx.EndInvoke(job)
    End Sub

    ''' <summary>The program's main window, the default instance of the UI thread.</summary>
    Public ReadOnly Property Main As frmMain
        Get
            Return Run(Function() HisView.My.MyProject.Forms.frmMain)
        End Get
    End Property

    ''' <summary>
    ''' Waits for a message box, clicks the button with the given text and returns the box's
    ''' message.
    ''' </summary>
    Public Function Answer(buttonText As String, Optional timeoutMs As Integer = 60000) As String
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Dim msg As String = Run(Function() ClickMessageBox(buttonText))
            If msg IsNot Nothing Then Return msg
            If sw.ElapsedMilliseconds > timeoutMs Then Throw New TimeoutException("no message box")
            Thread.Sleep(100)
        Loop
    End Function

    Private Function ClickMessageBox(buttonText As String) As String
        For Each f As Form In Application.OpenForms
            If f.GetType().Name <> "MessageBoxForm" Then Continue For
            Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim msg As String = If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
            For Each c As Control In f.Controls
                If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = buttonText Then
                    CType(c, Button).PerformClick()
                    Return msg
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>Polls cond on the UI thread until it holds.</summary>
    Public Sub WaitUntil(cond As Func(Of Boolean), Optional timeoutMs As Integer = 60000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until Run(cond)
            If sw.ElapsedMilliseconds > timeoutMs Then Throw New TimeoutException("condition not met")
            Thread.Sleep(100)
        Loop
    End Sub

End Module
