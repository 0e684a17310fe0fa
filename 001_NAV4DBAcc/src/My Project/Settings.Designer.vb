Option Strict On
Option Explicit On

'The window sizes and places of 001's windows, kept per user (source: Settings.settings).
'Sizes default to each window's XAML size.
Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("420")>
        Public Property Error_Disp_Height() As Integer
            Get
                Return CType(Me("Error_Disp_Height"), Integer)
            End Get
            Set
                Me("Error_Disp_Height") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("600")>
        Public Property Error_Disp_Width() As Integer
            Get
                Return CType(Me("Error_Disp_Width"), Integer)
            End Get
            Set
                Me("Error_Disp_Width") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property Error_Disp_Top() As Integer
            Get
                Return CType(Me("Error_Disp_Top"), Integer)
            End Get
            Set
                Me("Error_Disp_Top") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property Error_Disp_Left() As Integer
            Get
                Return CType(Me("Error_Disp_Left"), Integer)
            End Get
            Set
                Me("Error_Disp_Left") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("120")>
        Public Property ProgBar_Height() As Integer
            Get
                Return CType(Me("ProgBar_Height"), Integer)
            End Get
            Set
                Me("ProgBar_Height") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("420")>
        Public Property ProgBar_Width() As Integer
            Get
                Return CType(Me("ProgBar_Width"), Integer)
            End Get
            Set
                Me("ProgBar_Width") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property ProgBar_Top() As Integer
            Get
                Return CType(Me("ProgBar_Top"), Integer)
            End Get
            Set
                Me("ProgBar_Top") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property ProgBar_Left() As Integer
            Get
                Return CType(Me("ProgBar_Left"), Integer)
            End Get
            Set
                Me("ProgBar_Left") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("270")>
        Public Property Acc_lvl_Height() As Integer
            Get
                Return CType(Me("Acc_lvl_Height"), Integer)
            End Get
            Set
                Me("Acc_lvl_Height") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("380")>
        Public Property Acc_lvl_Width() As Integer
            Get
                Return CType(Me("Acc_lvl_Width"), Integer)
            End Get
            Set
                Me("Acc_lvl_Width") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property Acc_lvl_Top() As Integer
            Get
                Return CType(Me("Acc_lvl_Top"), Integer)
            End Get
            Set
                Me("Acc_lvl_Top") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property Acc_lvl_Left() As Integer
            Get
                Return CType(Me("Acc_lvl_Left"), Integer)
            End Get
            Set
                Me("Acc_lvl_Left") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("450")>
        Public Property EmailUI_Height() As Integer
            Get
                Return CType(Me("EmailUI_Height"), Integer)
            End Get
            Set
                Me("EmailUI_Height") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("450")>
        Public Property EmailUI_Width() As Integer
            Get
                Return CType(Me("EmailUI_Width"), Integer)
            End Get
            Set
                Me("EmailUI_Width") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property EmailUI_Top() As Integer
            Get
                Return CType(Me("EmailUI_Top"), Integer)
            End Get
            Set
                Me("EmailUI_Top") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property EmailUI_Left() As Integer
            Get
                Return CType(Me("EmailUI_Left"), Integer)
            End Get
            Set
                Me("EmailUI_Left") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("200")>
        Public Property dbselect_Height() As Integer
            Get
                Return CType(Me("dbselect_Height"), Integer)
            End Get
            Set
                Me("dbselect_Height") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("380")>
        Public Property dbselect_Width() As Integer
            Get
                Return CType(Me("dbselect_Width"), Integer)
            End Get
            Set
                Me("dbselect_Width") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property dbselect_Top() As Integer
            Get
                Return CType(Me("dbselect_Top"), Integer)
            End Get
            Set
                Me("dbselect_Top") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property dbselect_Left() As Integer
            Get
                Return CType(Me("dbselect_Left"), Integer)
            End Get
            Set
                Me("dbselect_Left") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.NAV4_DBAcc.My.MySettings
            Get
                Return Global.NAV4_DBAcc.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
