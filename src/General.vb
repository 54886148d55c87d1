Imports System.ComponentModel
Imports System.IO
Imports AuthorIT.Extensibility

''' <summary>
''' Shared by every command: the progress and help forms, the log file of a run, the plug-in checks.
''' </summary>
Public Module General

    Public ProgressForm As frmProgress
    Public HelpForm As frmHelp

    ''' <summary>
    ''' Carries the user's saved settings over from an earlier version, once per version.
    ''' </summary>
    Public Sub UpgradeSettings()
        If My.Settings.UpgradeRequired Then
            My.Settings.Upgrade()
            ' Each setting is set to its own value, so that Save writes the defaults too: Mono's Save
            ' writes a setting that was never set as blank.
            For Each Setting As Configuration.SettingsProperty In My.Settings.Properties
                My.Settings(Setting.Name) = My.Settings(Setting.Name)
            Next
            My.Settings.UpgradeRequired = False
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Starts this run's log in the plug-in's log folder, with its error and warning counts at zero.
    ''' </summary>
    Public Function SetLogFile(ByVal FileName As String, ByVal e As AuthoritEventArgs) As Boolean
        Try
            Logs.LogDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), APP_SHORT_NAME) & Path.DirectorySeparatorChar
            Logs.strLogFileName = FileName
            Try
                Logs.ClearLog()
            Catch ex As IOException
                ' Where there is no recycle bin (Mono throws here), the old log is deleted outright.
                File.Delete(Logs.FullLogFileName(FileName))
                Logs.ClearLog()
            End Try
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the plug-in's name, version and id, the user and the time to the log.
    ''' </summary>
    Public Function LogPluginInformation() As Boolean
        Logs.WriteLog(APP_NAME & " " & PLUGIN_VERSION & " (" & APP_ID & ")")
        Logs.WriteLog("User: " & Environment.UserDomainName & "\" & Environment.UserName & ", " & Now.ToString("yyyy-MM-dd HH:mm:ss"))
        Return File.Exists(Logs.FullLogFileName(Logs.strLogFileName))
    End Function

    ''' <summary>
    ''' True on the developer domains, which get the features still in development.
    ''' </summary>
    Public Function IsBrinevanPC() As Boolean
        Dim Username As String = UCase(Environment.UserDomainName)
        Return Username = "EXAMPLEDOMAIN" Or Username = "DEVUSER001" Or Username = "DEVUSER001OLD"
    End Function

    ''' <summary>
    ''' The Description attribute of an enum value, or its name when it has none.
    ''' </summary>
    Public Function GetEnumDescription(ByVal Value As [Enum]) As String
        Dim Field = Value.GetType().GetField(Value.ToString())
        Dim Attribute As DescriptionAttribute = If(Field Is Nothing, Nothing, Field.GetCustomAttributes(GetType(DescriptionAttribute), False).FirstOrDefault())
        Return If(Attribute Is Nothing, Value.ToString(), Attribute.Description)
    End Function

End Module
