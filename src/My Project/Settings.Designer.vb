Namespace My

    'Settings of the plug-in, one user-scoped setting a name; see Settings.settings.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.0.0.0")>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property


        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property UpgradeRequired() As Boolean
            Get
                Return CType(Me("UpgradeRequired"), Boolean)
            End Get
            Set(value As Boolean)
                Me("UpgradeRequired") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DebugLevel() As String
            Get
                Return CType(Me("DebugLevel"), String)
            End Get
            Set(value As String)
                Me("DebugLevel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Key() As String
            Get
                Return CType(Me("Key"), String)
            End Get
            Set(value As String)
                Me("Key") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefSaveToFile() As String
            Get
                Return CType(Me("DefSaveToFile"), String)
            End Get
            Set(value As String)
                Me("DefSaveToFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Graphics")>
        Public Property DefGraphicsSubFolder() As String
            Get
                Return CType(Me("DefGraphicsSubFolder"), String)
            End Get
            Set(value As String)
                Me("DefGraphicsSubFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefSyncFrom() As String
            Get
                Return CType(Me("DefSyncFrom"), String)
            End Get
            Set(value As String)
                Me("DefSyncFrom") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefSyncToDesc() As Boolean
            Get
                Return CType(Me("DefSyncToDesc"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefSyncToDesc") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefSyncToPrint() As Boolean
            Get
                Return CType(Me("DefSyncToPrint"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefSyncToPrint") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefSyncToHelp() As Boolean
            Get
                Return CType(Me("DefSyncToHelp"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefSyncToHelp") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefSyncToWeb() As Boolean
            Get
                Return CType(Me("DefSyncToWeb"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefSyncToWeb") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefUseRegEx() As Boolean
            Get
                Return CType(Me("DefUseRegEx"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefUseRegEx") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefRegExFind() As String
            Get
                Return CType(Me("DefRegExFind"), String)
            End Get
            Set(value As String)
                Me("DefRegExFind") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefRegExRepalce() As String
            Get
                Return CType(Me("DefRegExRepalce"), String)
            End Get
            Set(value As String)
                Me("DefRegExRepalce") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefRegExTestInput() As String
            Get
                Return CType(Me("DefRegExTestInput"), String)
            End Get
            Set(value As String)
                Me("DefRegExTestInput") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefPrefixText() As String
            Get
                Return CType(Me("DefPrefixText"), String)
            End Get
            Set(value As String)
                Me("DefPrefixText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefSuffixText() As String
            Get
                Return CType(Me("DefSuffixText"), String)
            End Get
            Set(value As String)
                Me("DefSuffixText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefRemoveURLs() As Boolean
            Get
                Return CType(Me("DefRemoveURLs"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefRemoveURLs") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property DefChangeToReleaseStateIndex() As String
            Get
                Return CType(Me("DefChangeToReleaseStateIndex"), String)
            End Get
            Set(value As String)
                Me("DefChangeToReleaseStateIndex") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefProcessHyperlinkObjects() As String
            Get
                Return CType(Me("DefProcessHyperlinkObjects"), String)
            End Get
            Set(value As String)
                Me("DefProcessHyperlinkObjects") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefProcessObjectFromFile() As String
            Get
                Return CType(Me("DefProcessObjectFromFile"), String)
            End Get
            Set(value As String)
                Me("DefProcessObjectFromFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property DefExactMatch() As Boolean
            Get
                Return CType(Me("DefExactMatch"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefExactMatch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefFindAndReplaceFromFile() As Boolean
            Get
                Return CType(Me("DefFindAndReplaceFromFile"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefFindAndReplaceFromFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefFindAndReplaceFromFileName() As String
            Get
                Return CType(Me("DefFindAndReplaceFromFileName"), String)
            End Get
            Set(value As String)
                Me("DefFindAndReplaceFromFileName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property DefProcessTopicsContentToInsertText() As Boolean
            Get
                Return CType(Me("DefProcessTopicsContentToInsertText"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefProcessTopicsContentToInsertText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefProcessToipcsPositionToInsert() As String
            Get
                Return CType(Me("DefProcessToipcsPositionToInsert"), String)
            End Get
            Set(value As String)
                Me("DefProcessToipcsPositionToInsert") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefProcessTopicsObjects() As String
            Get
                Return CType(Me("DefProcessTopicsObjects"), String)
            End Get
            Set(value As String)
                Me("DefProcessTopicsObjects") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefProcessToipcsFindText() As String
            Get
                Return CType(Me("DefProcessToipcsFindText"), String)
            End Get
            Set(value As String)
                Me("DefProcessToipcsFindText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefProcessToipcsContentToInsertText() As String
            Get
                Return CType(Me("DefProcessToipcsContentToInsertText"), String)
            End Get
            Set(value As String)
                Me("DefProcessToipcsContentToInsertText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefProcessToipcsContentToInsertEmbed() As String
            Get
                Return CType(Me("DefProcessToipcsContentToInsertEmbed"), String)
            End Get
            Set(value As String)
                Me("DefProcessToipcsContentToInsertEmbed") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property DefProcessToipcsUseParaStyle() As Integer
            Get
                Return CType(Me("DefProcessToipcsUseParaStyle"), Integer)
            End Get
            Set(value As Integer)
                Me("DefProcessToipcsUseParaStyle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefProcessTopicsExactMatch() As Boolean
            Get
                Return CType(Me("DefProcessTopicsExactMatch"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefProcessTopicsExactMatch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefProcessTopicsMatchCase() As Boolean
            Get
                Return CType(Me("DefProcessTopicsMatchCase"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefProcessTopicsMatchCase") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.aitextrapi_maintenance.My.MySettings
            Get
                Return Global.aitextrapi_maintenance.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
