Option Strict On
Option Explicit On


Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("200, 200")> _
        Public Property WindowPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("WindowPos"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("WindowPos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("COM1")> _
        Public Property ComPort() As String
            Get
                Return CType(Me("ComPort"), String)
            End Get
            Set(ByVal value As String)
                Me("ComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("6")> _
        Public Property LX200baud() As Integer
            Get
                Return CType(Me("LX200baud"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LX200baud") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property LX200mode() As Integer
            Get
                Return CType(Me("LX200mode"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LX200mode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("4.1b")> _
        Public Property LX200firmware() As String
            Get
                Return CType(Me("LX200firmware"), String)
            End Get
            Set(ByVal value As String)
                Me("LX200firmware") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property NeedUpgrade() As Boolean
            Get
                Return CType(Me("NeedUpgrade"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("NeedUpgrade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Q")> _
        Public Property APversion() As String
            Get
                Return CType(Me("APversion"), String)
            End Get
            Set(ByVal value As String)
                Me("APversion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property FixedSiderealTime() As Boolean
            Get
                Return CType(Me("FixedSiderealTime"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("FixedSiderealTime") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("14:07:53.0")> _
        Public Property FixedSiderealTimeValue() As String
            Get
                Return CType(Me("FixedSiderealTimeValue"), String)
            End Get
            Set(ByVal value As String)
                Me("FixedSiderealTimeValue") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("14:06:11.0#")> _
        Public Property RA() As String
            Get
                Return CType(Me("RA"), String)
            End Get
            Set(ByVal value As String)
                Me("RA") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("+11*00:00#")> _
        Public Property DEC() As String
            Get
                Return CType(Me("DEC"), String)
            End Get
            Set(ByVal value As String)
                Me("DEC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("+181*07:59#")> _
        Public Property AZ() As String
            Get
                Return CType(Me("AZ"), String)
            End Get
            Set(ByVal value As String)
                Me("AZ") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("+62*38:47#")> _
        Public Property AL() As String
            Get
                Return CType(Me("AL"), String)
            End Get
            Set(ByVal value As String)
                Me("AL") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("400, 400")> _
        Public Property ShowPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("ShowPos"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("ShowPos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property RespDelay() As Integer
            Get
                Return CType(Me("RespDelay"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("RespDelay") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("None")> _
        Public Property ComPort2() As String
            Get
                Return CType(Me("ComPort2"), String)
            End Get
            Set(ByVal value As String)
                Me("ComPort2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property AGFdomeEm() As Boolean
            Get
                Return CType(Me("AGFdomeEm"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AGFdomeEm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("+38*20:55#")> _
        Public Property LAT() As String
            Get
                Return CType(Me("LAT"), String)
            End Get
            Set(ByVal value As String)
                Me("LAT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("+076*55:33#")> _
        Public Property LON() As String
            Get
                Return CType(Me("LON"), String)
            End Get
            Set(ByVal value As String)
                Me("LON") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property APlong() As Boolean
            Get
                Return CType(Me("APlong"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("APlong") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property MLfocusEm() As Boolean
            Get
                Return CType(Me("MLfocusEm"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MLfocusEm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ComPort2AGF() As Boolean
            Get
                Return CType(Me("ComPort2AGF"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ComPort2AGF") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Auto")> _
        Public Property PierSide() As String
            Get
                Return CType(Me("PierSide"), String)
            End Get
            Set(ByVal value As String)
                Me("PierSide") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property AltAzAuto() As Boolean
            Get
                Return CType(Me("AltAzAuto"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AltAzAuto") = value
            End Set
        End Property
    End Class
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.GaltaRo.My.MySettings
            Get
                Return Global.GaltaRo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
