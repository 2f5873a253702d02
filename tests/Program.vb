Imports System.Threading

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
                If Main Is Nothing Then
                    Environment.SetEnvironmentVariable("XDG_DATA_HOME", IO.Path.Combine(IO.Path.GetTempPath(), "GaltaRo.Tests." & Process.GetCurrentProcess().Id))
                    Dim Ui As New Thread(Sub() Global.GaltaRo.My.MyApplication.Main(New String() {}))
                    Ui.SetApartmentState(ApartmentState.STA)
                    Ui.IsBackground = True
                    Ui.Start()
                    While Main Is Nothing
                        Thread.Sleep(50)
                        Main = Application.OpenForms("FormMain")
                    End While
                    While Not Main.IsHandleCreated OrElse Not Main.Visible
                        Thread.Sleep(50)
                    End While
                End If
                Return CType(Main, FormMain)
            End SyncLock
        End Get
    End Property

    ''' <summary>Runs a step on the window's thread and hands back its result.</summary>
    Public Function OnUi(Of T)(ByVal Steps As Func(Of FormMain, T)) As T
        Dim W As FormMain = Window
        Return CType(W.Invoke(Function() Steps(W)), T)
    End Function
End Module
