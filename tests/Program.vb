Imports System.IO.Ports
Imports System.Threading

' One emulator window serves every test, so they take turns.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the emulator once, as its own start does (My.MyApplication.Main, which makes FormMain's
''' default instance the main window), on a thread of its own with a fresh settings folder, and
''' runs the tests' steps on that window's thread.
''' </summary>
Public Module Program
    Private Main As Form

    Public ReadOnly Property Window As FormMain
        Get
            SyncLock GetType(Program)
                If Main Is Nothing OrElse Main.IsDisposed Then
                    Environment.SetEnvironmentVariable("XDG_DATA_HOME", IO.Path.Combine(IO.Path.GetTempPath(), "GaltaRo.Tests." & Process.GetCurrentProcess().Id))
                    Dim Ui As New Thread(Sub() Global.GaltaRo.My.MyApplication.Main(New String() {}))
                    Ui.SetApartmentState(ApartmentState.STA)
                    Ui.IsBackground = True
                    Ui.Start()
                    Main = Nothing
                    While Main Is Nothing
                        Thread.Sleep(50)
                        Main = Application.OpenForms("FormMain")
                    End While
                    ' Load ends by clearing the status line.
                    While Not Main.IsHandleCreated OrElse CStr(Main.Invoke(Function() CType(Main, FormMain).StatusLabel.Text)) <> ""
                        Thread.Sleep(50)
                    End While
                End If
                Return CType(Main, FormMain)
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Closes the running emulator (its ports close with it), puts the settings back to their
    ''' defaults unless Keep is set, and starts it anew.
    ''' </summary>
    Public Sub Restart(Optional ByVal Keep As Boolean = False)
        SyncLock GetType(Program)
            If Main IsNot Nothing AndAlso Not Main.IsDisposed Then Main.Invoke(Sub() Main.Close())
            Main = Nothing
            If Not Keep Then Global.GaltaRo.My.MySettings.Default.Reset()
        End SyncLock
    End Sub

    ''' <summary>Runs a step on the window's thread and hands back its result.</summary>
    Public Function OnUi(Of T)(ByVal Steps As Func(Of FormMain, T)) As T
        Dim W As FormMain = Window
        Return CType(W.Invoke(Function() Steps(W)), T)
    End Function

    ''' <summary>Starts COM1, and Port2 as the second port, unless just these are open already.</summary>
    Public Sub Connect(Optional ByVal Port2 As String = "None")
        OnUi(Function(W)
                 If W.SerialPort1.IsOpen AndAlso W.SerialPort2.IsOpen = (Port2 <> "None") Then Return 0
                 If W.SerialPort1.IsOpen Then W.ButtonConnect.PerformClick()
                 W.ComboBoxCom.SelectedItem = "COM1"
                 W.ComboBoxCom2.SelectedItem = Port2
                 W.ButtonConnect.PerformClick()
                 Return 0
             End Function)
    End Sub

    ''' <summary>
    ''' Writes Command to the client end of port N's line (client1, client2 of stubs/serial/line)
    ''' and reads what comes back there: all that arrives until the line is quiet.
    ''' </summary>
    Public Function Ask(ByVal Port As Integer, ByVal Command As String, Optional ByVal Wait As Integer = 2000) As String
        Using Client As New SerialPort("client" & Port)
            Client.Open()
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

    ''' <summary>Clicks a check box as a user does: Mono's CheckBox has no PerformClick.</summary>
    Public Sub Click(ByVal Box As CheckBox)
        GetType(CheckBox).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {EventArgs.Empty})
    End Sub
End Module
