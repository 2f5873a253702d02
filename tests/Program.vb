Imports System.IO.Ports

' The tests share the serial line stand-in and the display, so they take turns.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the emulator as its own start does (My.MyApplication.Main, which makes FormMain's
''' default instance the main window), with a settings folder of the test run's, and runs the
''' tests' steps on that window's thread. One window thread serves the whole run and runs each
''' start in turn: Windows Forms under Mono, used from one thread after another, loses timer ticks
''' and can crash.
''' </summary>
Public Module Program
    Private Main As Form
    Private Ui As Thread
    ' A control made on the window thread, to reach that thread while no window of the emulator is up.
    Private Keeper As Control
    Private ReadOnly Starting As New AutoResetEvent(False)
    ' Set while no Main runs on the window thread.
    Private ReadOnly Ended As New ManualResetEvent(True)
    ' Counts the starts, so that a step meant for one start does nothing in a later one.
    Private Starts As Integer
    ' What ended the window thread, until a call that waits for that thread throws it.
    Private Failed As Exception

    Public ReadOnly Property Window As FormMain
        Get
            SyncLock GetType(Program)
                If Main Is Nothing OrElse Main.IsDisposed Then
                    Finish()
                    Start()
                End If
                Return CType(Main, FormMain)
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Runs Main until its window is up, Load is done (it ends by clearing the status line) and its
    ''' message loop still runs: a quit that an earlier start's Application.Exit posted can end the
    ''' next loop at once, and then Main is started again.
    ''' </summary>
    Private Sub Start()
        If Ui Is Nothing Then
            Ended.Reset()
            Ui = New Thread(Sub()
                                ' What the thread throws would end it without a word: it is kept
                                ' for the call that waits, and the next start makes a new thread.
                                Try
                                    Keeper = New Control()
                                    Keeper.CreateControl()
                                    Ended.Set()
                                    Do
                                        Starting.WaitOne()
                                        Global.GaltaRo.My.MyApplication.Main(New String() {})
                                        ' A start's windows end with it, as with its process (the
                                        ' thread's default instances would outlive it).
                                        Global.GaltaRo.My.MyProject.Forms.FormShow = Nothing
                                        Global.GaltaRo.My.MyProject.Forms.FormAbout = Nothing
                                        Ended.Set()
                                    Loop
                                Catch Ex As Exception
                                    Failed = Ex
                                    Ended.Set()
                                End Try
                            End Sub)
            Ui.SetApartmentState(ApartmentState.STA)
            Ui.IsBackground = True
            Ui.Start()
            Ended.WaitOne()
            Rethrow()
        End If
        Main = Nothing
        While Main Is Nothing
            Starts += 1
            Ended.Reset()
            Starting.Set()
            Do
                Thread.Sleep(50)
                Dim Found = Keeper.BeginInvoke(New Func(Of Form)(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) TypeOf F Is FormMain AndAlso Not F.IsDisposed AndAlso CType(F, FormMain).StatusLabel.Text = "")))
                If WaitHandle.WaitAny({Found.AsyncWaitHandle, Ended}) = 0 Then Main = CType(Keeper.EndInvoke(Found), Form)
            Loop Until Main IsNot Nothing OrElse Ended.WaitOne(0)
            Rethrow()
        End While
    End Sub

    ''' <summary>Throws what ended the window thread, with it inside, once.</summary>
    Private Sub Rethrow()
        Dim Ex As Exception = Interlocked.Exchange(Failed, Nothing)
        If Ex Is Nothing Then Return
        Ui = Nothing
        Main = Nothing
        Throw New InvalidOperationException("The emulator's window thread ended: " & Ex.GetBaseException().Message, Ex)
    End Sub

    ''' <summary>
    ''' Closes the running emulator (its ports close with it) and waits until its Main has returned.
    ''' A message loop can outlive its window when the quit that Application.Exit posts is lost, so
    ''' then the loop is ended here.
    ''' </summary>
    Private Sub Finish()
        Rethrow()
        If Ended.WaitOne(0) Then Return
        Dim This As Integer = Starts
        Keeper.BeginInvoke(New Action(Sub()
                                          If Starts <> This Then Return
                                          If Not Main.IsDisposed Then
                                              Main.Close()
                                          Else
                                              ' The quit goes to the main form's window while it
                                              ' names one, and that window is gone.
                                              Global.GaltaRo.My.MyProject.Application.ApplicationContext.MainForm = Nothing
                                              Application.ExitThread()
                                          End If
                                      End Sub))
        Ended.WaitOne()
        Main = Nothing
        Rethrow()
    End Sub

    ''' <summary>
    ''' Closes the running emulator, puts the settings back to their defaults unless Keep is set,
    ''' and starts it anew.
    ''' </summary>
    Public Sub Restart(Optional ByVal Keep As Boolean = False)
        SyncLock GetType(Program)
            Finish()
            If Not Keep Then Global.GaltaRo.My.MySettings.Default.Reset()
        End SyncLock
    End Sub

    ''' <summary>Runs a step on the window's thread and hands back its result.</summary>
    Public Function OnUi(Of T)(ByVal Steps As Func(Of FormMain, T)) As T
        Dim W As FormMain = Window
        Return CType(W.Invoke(Function() Steps(W)), T)
    End Function

    ''' <summary>The position window, FormShow's default instance: call it on the window's thread.</summary>
    Public Function Position() As FormShow
        Return Global.GaltaRo.My.MyProject.Forms.FormShow
    End Function

    ''' <summary>Asks each command on port 1 in turn and hands back the replies.</summary>
    Public Function Replies(ByVal ParamArray Commands As String()) As String()
        Return Commands.Select(Function(Command) Ask(1, Command)).ToArray()
    End Function

    ''' <summary>Runs a step on the window's thread.</summary>
    Public Sub Perform(ByVal Steps As Action(Of FormMain))
        Dim W As FormMain = Window
        W.Invoke(Sub() Steps(W))
    End Sub

    ''' <summary>Starts COM1, and Port2 as the second port; open ports are stopped first.</summary>
    Public Sub Connect(Optional ByVal Port2 As String = "None")
        Perform(Sub(W)
                    If W.SerialPort1.IsOpen Then W.ButtonConnect.PerformClick()
                    W.ComboBoxCom.SelectedItem = "COM1"
                    W.ComboBoxCom2.SelectedItem = Port2
                    W.ButtonConnect.PerformClick()
                End Sub)
    End Sub

    ''' <summary>
    ''' Writes Command to the client end of port N's line (client1, client2 of stubs/serial/line)
    ''' and reads what comes back there: all that arrives until the line is quiet.
    ''' </summary>
    Public Function Ask(ByVal Port As Integer, ByVal Command As String, Optional ByVal Wait As Integer = 5000) As String
        Using Client As New SerialPort("client" & Port)
            Client.Open()
            ' Whatever came too late for an earlier ask is dropped, unless this ask only listens.
            If Command <> "" Then Client.DiscardInBuffer()
            Client.Write(Command)
            Dim Reply As String = ""
            Dim Quiet As Integer = 0
            While Quiet < If(Reply = "", Wait, 300)
                Thread.Sleep(50)
                If Client.BytesToRead > 0 Then
                    Reply &= Client.ReadExisting()
                    Quiet = 0
                Else
                    Quiet += 50
                End If
            End While
            Return Reply
        End Using
    End Function

    ''' <summary>Clicks a check box or label as a user does: they have no PerformClick.</summary>
    Public Sub Click(ByVal Target As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Clicks Button on the window's thread without waiting, then answers the modal dialog it opens
    ''' (titled Title) through Steps, on that thread as well.
    ''' </summary>
    Public Sub Answer(ByVal Button As Button, ByVal Title As String, ByVal Steps As Action(Of Form))
        Window.BeginInvoke(New Action(AddressOf Button.PerformClick))
        Dim Dialog As Form = Nothing
        While Dialog Is Nothing
            Thread.Sleep(50)
            Dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.Text = Title AndAlso F.Visible)
        End While
        Dialog.Invoke(Sub() Steps(Dialog))
    End Sub

    ''' <summary>The control inside Parent, at any depth, of type T whose text is Text.</summary>
    Public Function Inside(Of T As Control)(ByVal Parent As Control, ByVal Text As String) As T
        For Each C As Control In Parent.Controls
            If TypeOf C Is T AndAlso C.Text = Text Then Return CType(C, T)
            Dim Found As T = Inside(Of T)(C, Text)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function
End Module
