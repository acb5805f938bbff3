Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.0.0.0"),  _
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
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BGA_LastQRY() As String
            Get
                Return CType(Me("BGA_LastQRY"),String)
            End Get
            Set
                Me("BGA_LastQRY") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("AutoCAD.2018")>  _
        Public Property BGA_PRJ_CADVersion() As String
            Get
                Return CType(Me("BGA_PRJ_CADVersion"),String)
            End Get
            Set
                Me("BGA_PRJ_CADVersion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BGA_PRJ_strConn() As String
            Get
                Return CType(Me("BGA_PRJ_strConn"),String)
            End Get
            Set
                Me("BGA_PRJ_strConn") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BGA_PRJ_strConn_XREF() As String
            Get
                Return CType(Me("BGA_PRJ_strConn_XREF"),String)
            End Get
            Set
                Me("BGA_PRJ_strConn_XREF") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Print_Schede_Ente() As String
            Get
                Return CType(Me("Print_Schede_Ente"),String)
            End Get
            Set
                Me("Print_Schede_Ente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Print_Schede_Note() As String
            Get
                Return CType(Me("Print_Schede_Note"),String)
            End Get
            Set
                Me("Print_Schede_Note") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Print_Schede_Titolo1() As String
            Get
                Return CType(Me("Print_Schede_Titolo1"),String)
            End Get
            Set
                Me("Print_Schede_Titolo1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Print_Schede_Titolo2() As String
            Get
                Return CType(Me("Print_Schede_Titolo2"),String)
            End Get
            Set
                Me("Print_Schede_Titolo2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Print_Schede_Titolo3() As String
            Get
                Return CType(Me("Print_Schede_Titolo3"),String)
            End Get
            Set
                Me("Print_Schede_Titolo3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Print_Schede_Titolo4() As String
            Get
                Return CType(Me("Print_Schede_Titolo4"),String)
            End Get
            Set
                Me("Print_Schede_Titolo4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Print_Schede_Titolo5() As String
            Get
                Return CType(Me("Print_Schede_Titolo5"),String)
            End Get
            Set
                Me("Print_Schede_Titolo5") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Print_Schede_Titolo6() As String
            Get
                Return CType(Me("Print_Schede_Titolo6"),String)
            End Get
            Set
                Me("Print_Schede_Titolo6") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ProjectNAME() As String
            Get
                Return CType(Me("ProjectNAME"),String)
            End Get
            Set
                Me("ProjectNAME") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ProjectNAME_ACCDB() As String
            Get
                Return CType(Me("ProjectNAME_ACCDB"),String)
            End Get
            Set
                Me("ProjectNAME_ACCDB") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ProjectNAME_ACCDB_PASS() As String
            Get
                Return CType(Me("ProjectNAME_ACCDB_PASS"),String)
            End Get
            Set
                Me("ProjectNAME_ACCDB_PASS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ProjectNAME_FOLDER() As String
            Get
                Return CType(Me("ProjectNAME_FOLDER"),String)
            End Get
            Set
                Me("ProjectNAME_FOLDER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ProjectREPORT() As String
            Get
                Return CType(Me("ProjectREPORT"),String)
            End Get
            Set
                Me("ProjectREPORT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TORMEDOR_LastQRY() As String
            Get
                Return CType(Me("TORMEDOR_LastQRY"),String)
            End Get
            Set
                Me("TORMEDOR_LastQRY") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("AutoCAD.2018")>  _
        Public Property TORMEDOR_PRJ_CADVersion() As String
            Get
                Return CType(Me("TORMEDOR_PRJ_CADVersion"),String)
            End Get
            Set
                Me("TORMEDOR_PRJ_CADVersion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TORMEDOR_PRJ_strConn() As String
            Get
                Return CType(Me("TORMEDOR_PRJ_strConn"),String)
            End Get
            Set
                Me("TORMEDOR_PRJ_strConn") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TORMEDOR_PRJ_strConn_XREF() As String
            Get
                Return CType(Me("TORMEDOR_PRJ_strConn_XREF"),String)
            End Get
            Set
                Me("TORMEDOR_PRJ_strConn_XREF") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_MYDOCUMENT_APPDATA_FOLDER() As String
            Get
                Return CType(Me("User_MYDOCUMENT_APPDATA_FOLDER"),String)
            End Get
            Set
                Me("User_MYDOCUMENT_APPDATA_FOLDER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Drawing1.txt")>  _
        Public Property User_MYDOCUMENT_CAD_DRAWING() As String
            Get
                Return CType(Me("User_MYDOCUMENT_CAD_DRAWING"),String)
            End Get
            Set
                Me("User_MYDOCUMENT_CAD_DRAWING") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_MYDOCUMENT_DATABASE_FOLDER() As String
            Get
                Return CType(Me("User_MYDOCUMENT_DATABASE_FOLDER"),String)
            End Get
            Set
                Me("User_MYDOCUMENT_DATABASE_FOLDER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_MYDOCUMENT_FOLDER() As String
            Get
                Return CType(Me("User_MYDOCUMENT_FOLDER"),String)
            End Get
            Set
                Me("User_MYDOCUMENT_FOLDER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_MYDOCUMENT_XMLGRID_FOLDER() As String
            Get
                Return CType(Me("User_MYDOCUMENT_XMLGRID_FOLDER"),String)
            End Get
            Set
                Me("User_MYDOCUMENT_XMLGRID_FOLDER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_MYDOCUMENT_XMLREPORT_FOLDER() As String
            Get
                Return CType(Me("User_MYDOCUMENT_XMLREPORT_FOLDER"),String)
            End Get
            Set
                Me("User_MYDOCUMENT_XMLREPORT_FOLDER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_NAME() As String
            Get
                Return CType(Me("User_NAME"),String)
            End Get
            Set
                Me("User_NAME") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_PASS() As String
            Get
                Return CType(Me("User_PASS"),String)
            End Get
            Set
                Me("User_PASS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property User_WEBAccount_Geoweb() As Boolean
            Get
                Return CType(Me("User_WEBAccount_Geoweb"),Boolean)
            End Get
            Set
                Me("User_WEBAccount_Geoweb") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_WEBAccount_Geoweb_USER() As String
            Get
                Return CType(Me("User_WEBAccount_Geoweb_USER"),String)
            End Get
            Set
                Me("User_WEBAccount_Geoweb_USER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_WEBAccount_Geoweb_PWD() As String
            Get
                Return CType(Me("User_WEBAccount_Geoweb_PWD"),String)
            End Get
            Set
                Me("User_WEBAccount_Geoweb_PWD") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property User_WEBAccount_Sister() As Boolean
            Get
                Return CType(Me("User_WEBAccount_Sister"),Boolean)
            End Get
            Set
                Me("User_WEBAccount_Sister") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_WEBAccount_Sister_USER() As String
            Get
                Return CType(Me("User_WEBAccount_Sister_USER"),String)
            End Get
            Set
                Me("User_WEBAccount_Sister_USER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_WEBAccount_Sister_PWD() As String
            Get
                Return CType(Me("User_WEBAccount_Sister_PWD"),String)
            End Get
            Set
                Me("User_WEBAccount_Sister_PWD") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property User_WEBAccount_URL() As String
            Get
                Return CType(Me("User_WEBAccount_URL"),String)
            End Get
            Set
                Me("User_WEBAccount_URL") = value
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
        Friend ReadOnly Property Settings() As Global.RalreNo.My.MySettings
            Get
                Return Global.RalreNo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
