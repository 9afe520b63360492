Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "Fonctionnalité d'enregistrement automatique My.Settings"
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
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RepData() As String
            Get
                Return CType(Me("RepData"),String)
            End Get
            Set
                Me("RepData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DataFeuille.mdb")>  _
        Public Property NomFichData() As String
            Get
                Return CType(Me("NomFichData"),String)
            End Get
            Set
                Me("NomFichData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DataFeuilleError.log")>  _
        Public Property NomFichLog() As String
            Get
                Return CType(Me("NomFichLog"),String)
            End Get
            Set
                Me("NomFichLog") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://203.0.113.10/Telech_F.html")>  _
        Public Property UrlTelech() As String
            Get
                Return CType(Me("UrlTelech"),String)
            End Get
            Set
                Me("UrlTelech") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(" http://203.0.113.10/TestConnect.html")>  _
        Public Property UrlTestConnexion() As String
            Get
                Return CType(Me("UrlTestConnexion"),String)
            End Get
            Set
                Me("UrlTestConnexion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1159014_dat.mdb")>  _
        Public Property NomFichSve() As String
            Get
                Return CType(Me("NomFichSve"),String)
            End Get
            Set
                Me("NomFichSve") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RepFeuilles() As String
            Get
                Return CType(Me("RepFeuilles"),String)
            End Get
            Set
                Me("RepFeuilles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("SauveFeuillesHand")>  _
        Public Property NomRepFeuilles() As String
            Get
                Return CType(Me("NomRepFeuilles"),String)
            End Get
            Set
                Me("NomRepFeuilles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("SauveFeuilles")>  _
        Public Property NomRepSauve() As String
            Get
                Return CType(Me("NomRepSauve"),String)
            End Get
            Set
                Me("NomRepSauve") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://support.example/")>  _
        Public Property UrlSupport() As String
            Get
                Return CType(Me("UrlSupport"),String)
            End Get
            Set
                Me("UrlSupport") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("c:\temp\")>  _
        Public Property tempdir() As String
            Get
                Return CType(Me("tempdir"),String)
            End Get
            Set
                Me("tempdir") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StrMailExpe() As String
            Get
                Return CType(Me("StrMailExpe"),String)
            End Get
            Set
                Me("StrMailExpe") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StrMailDesti() As String
            Get
                Return CType(Me("StrMailDesti"),String)
            End Get
            Set
                Me("StrMailDesti") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ModeEssai() As Boolean
            Get
                Return CType(Me("ModeEssai"),Boolean)
            End Get
            Set
                Me("ModeEssai") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://stats.example/GH_stats/CacheFDME/")>  _
        Public Property UrlCache() As String
            Get
                Return CType(Me("UrlCache"),String)
            End Get
            Set
                Me("UrlCache") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("La mise à jour du logiciel n'a pu être vérifiée sur le serveur distant")>  _
        Public Property InfoMaj() As String
            Get
                Return CType(Me("InfoMaj"),String)
            End Get
            Set
                Me("InfoMaj") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DataTelechargee() As Boolean
            Get
                Return CType(Me("DataTelechargee"),Boolean)
            End Get
            Set
                Me("DataTelechargee") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BaseCourante() As String
            Get
                Return CType(Me("BaseCourante"),String)
            End Get
            Set
                Me("BaseCourante") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("11")>  _
        Public Property Saison() As String
            Get
                Return CType(Me("Saison"),String)
            End Get
            Set
                Me("Saison") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://identification.example/ihand-ws/service/identification/")>  _
        Public Property UrlTestConnexionSecours() As String
            Get
                Return CType(Me("UrlTestConnexionSecours"),String)
            End Get
            Set
                Me("UrlTestConnexionSecours") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("true")>  _
        Public Property compressionOk() As String
            Get
                Return CType(Me("compressionOk"),String)
            End Get
            Set
                Me("compressionOk") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://backup.example/fdme/Telech_F.php")>  _
        Public Property UrlTelechSecours() As String
            Get
                Return CType(Me("UrlTelechSecours"),String)
            End Get
            Set
                Me("UrlTelechSecours") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("LogFeuille.log")>  _
        Public Property NomFichLogAction() As String
            Get
                Return CType(Me("NomFichLogAction"),String)
            End Get
            Set
                Me("NomFichLogAction") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://photos.example/fdme/Maj_Photos.php")>  _
        Public Property UrlPhotos() As String
            Get
                Return CType(Me("UrlPhotos"),String)
            End Get
            Set
                Me("UrlPhotos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://stats.example/Tel_fdme/Telech_Photos.php")>  _
        Public Property UrlTelPhotos() As String
            Get
                Return CType(Me("UrlTelPhotos"),String)
            End Get
            Set
                Me("UrlTelPhotos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://stats.example/Tel_fdme/MajScore.php?")>  _
        Public Property UrlRemonteeScore() As String
            Get
                Return CType(Me("UrlRemonteeScore"),String)
            End Get
            Set
                Me("UrlRemonteeScore") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UrlPubs() As String
            Get
                Return CType(Me("UrlPubs"),String)
            End Get
            Set
                Me("UrlPubs") = value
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
        Friend ReadOnly Property Settings() As Global.SaisieFeuilleHand.My.MySettings
            Get
                Return Global.SaisieFeuilleHand.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
