Option Strict On
Option Explicit On

Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.9.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property SplitContainerControlTipoDocumento() As Integer
            Get
                Return CType(Me("SplitContainerControlTipoDocumento"),Integer)
            End Get
            Set
                Me("SplitContainerControlTipoDocumento") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property SplitContainerControlTipoDocumento2() As Integer
            Get
                Return CType(Me("SplitContainerControlTipoDocumento2"),Integer)
            End Get
            Set
                Me("SplitContainerControlTipoDocumento2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property SplitContainerControlPlanoContas() As Integer
            Get
                Return CType(Me("SplitContainerControlPlanoContas"),Integer)
            End Get
            Set
                Me("SplitContainerControlPlanoContas") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property SplitContainerControlPlanoContas2() As Integer
            Get
                Return CType(Me("SplitContainerControlPlanoContas2"),Integer)
            End Get
            Set
                Me("SplitContainerControlPlanoContas2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property SplitContainerControlDiario() As Integer
            Get
                Return CType(Me("SplitContainerControlDiario"),Integer)
            End Get
            Set
                Me("SplitContainerControlDiario") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property SplitContainerControlDiario2() As Integer
            Get
                Return CType(Me("SplitContainerControlDiario2"),Integer)
            End Get
            Set
                Me("SplitContainerControlDiario2") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.Addons.ERP.Primavera.Contabilidade.My.MySettings
            Get
                Return Global.Addons.ERP.Primavera.Contabilidade.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
