Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The viewer's settings, per user: the equipments watched ("(id)" each), the window's size and place
    ''' ("Max", or "height;width;left;top"), the seconds before the screen is cleared, and the two choices
    ''' of its configuration panel. The defaults are a first start: all equipments, the window of the XAML
    ''' not maximised, cleared after 3 seconds.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' One shared instance wrapped by Synchronized, so several threads can read and write it
        ''' through Default and My.Settings.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' User-scoped values are kept between runs only once Save is called on this instance.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Equipamentos() As String
            Get
                ' The string key must equal the property name exactly. Any other name throws
                ' SettingsPropertyNotFoundException.
                Return CType(Me("Equipamentos"),String)
            End Get
            Set
                Me("Equipamentos") = value
            End Set
        End Property

        ''' <summary>
        ''' The default reads as height 752 and width 854, placed at left 0 and top 0.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("752;854;0;0")>  _
        Public Property TamanhoJanela() As String
            Get
                Return CType(Me("TamanhoJanela"),String)
            End Get
            Set
                Me("TamanhoJanela") = value
            End Set
        End Property

        ''' <summary>
        ''' Held as text, so callers must parse "3" into a number of seconds themselves.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property TempoLimparTela() As String
            Get
                Return CType(Me("TempoLimparTela"),String)
            End Get
            Set
                Me("TempoLimparTela") = value
            End Set
        End Property

        ''' <summary>
        ''' The default text "False" is converted to a Boolean by the settings provider.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MaximizarEmAcessos() As Boolean
            Get
                Return CType(Me("MaximizarEmAcessos"),Boolean)
            End Get
            Set
                Me("MaximizarEmAcessos") = value
            End Set
        End Property

        ''' <summary>
        ''' Also a Boolean with a default of False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NaoLimparDados() As Boolean
            Get
                Return CType(Me("NaoLimparDados"),Boolean)
            End Get
            Set
                Me("NaoLimparDados") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    ''' <summary>
    ''' HideModuleName lets callers write My.Settings without naming MySettingsProperty.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.VisuClubeNet.My.MySettings
            Get
                ' Returns the same shared instance each time, so every My.Settings reader sees the
                ' same values.
                Return Global.VisuClubeNet.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
