' Registers a set of library-maintenance commands with the Author-it client and runs each one as a
' self-contained job against the library API. The constructor stores the application proxy and
' adds toolbar buttons and context-menu entries whose click handlers are the private job methods
' of the class. Each job builds an application context, logs in with the user's credentials, opens
' the progress form and log file, passes the plug-in and licence checks and shows its own dialog
' before looping over objects. The report-writing jobs send their rows through OpenCSVFile,
' AppendCSV, WriteCSVFile and CloseCSVFileName. The report writer, a shared counter and cached
' search results for file and hyperlink objects live in class fields, so they are shared between
' jobs and kept between runs for the life of the plug-in instance. A Finally block in each job
' logs the session out, however the job ends.
Imports System.Windows.Forms
Imports AuthorIT.API
Imports AuthorIT.Extensibility
Imports AuthorIT.API.Dto
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Text.RegularExpressions
Imports aitextrapi_maintenance.TopicXML
Imports aitextrapi_maintenance.Styles
Imports aitextrapi_maintenance.CommonAuthorITProcs
Imports aitextrapi_maintenance.CommonSysVars
Imports aitextrapi_maintenance.General
Imports aitextrapi_maintenance.Logs

''' <summary>
''' The main class for the plug-in
''' </summary>
''' <remarks>
''' Implements IPlugin interface
''' </remarks>
Public Class aitextrapi_maintenance
    Implements IPlugin

    ''' <summary>
    ''' Replaced by each job with the authentication service of that job's new application context.
    ''' The same job's Finally block logs it out and its loops pass it to the re-authentication
    ''' helper, so it only holds a live session while a job is running.
    ''' </summary>
    Public _GLOBAL_AutenticationService As Services.Authentication
    ''' <summary>
    ''' Created again by each job right after the plug-in checks, from the saved key. The processing
    ''' loops read its IsTrial flag to decide whether to stop early, so it must be set before any
    ''' loop starts.
    ''' </summary>
    Public ApplicationLicence As Licence
    ''' <summary>
    ''' Set once by the constructor. It is needed after construction as well, because UpdateUI uses
    ''' it to ask the client to redraw objects that SyncHeadings has saved.
    ''' </summary>
    Private _proxy As AitApplicationProxy

    ''' <summary>
    ''' Number of objects a trial licence may handle in the jobs that compare against it. The tests
    ''' differ: the file reports count first and test greater-than, SyncHeadings and
    ''' MarkUnusedObjects test greater-or-equal before counting, BulkInsertContent tests the count
    ''' plus one, BulkUpdateHyperlinks starts at 1 and VariablesReport tests after writing. The same
    ''' value of 5 therefore lets four to six objects through depending on the job. BulkReplace,
    ''' BulkDelete and BulkAddObjectsToBook use a fixed 2 instead.
    ''' </summary>
    Public TRIAL_LIMIT = 5
    ''' <summary>
    ''' Counter shared by ExternalFilesNotBeingUsedByFileObjects,
    ''' FileObjectsWithMissingExternalFiles and VariablesReport, each of which sets it to 0 before
    ''' its loop. MarkUnusedObjects declares a local of the same name that hides this field, so it
    ''' never changes it.
    ''' </summary>
    Dim ObjectCount As Integer
    ''' <summary>
    ''' The one report writer for the whole class. OpenCSVFile replaces it, WriteCSVFile writes to
    ''' it and CloseCSVFileName closes it, so only one report can be open at a time.
    ''' AddExternalFileName also writes rows through it and relies on its caller having opened it
    ''' first.
    ''' </summary>
    Private OutputFile As StreamWriter
    ''' <summary>
    ''' Row under construction. AppendCSV and AppendCSVNumberAsText add quoted fields to it, and an
    ''' empty value means no field has been added yet. WriteCSVFile writes it out as one line and
    ''' empties it.
    ''' </summary>
    Private OutputText As String

    ''' <summary>
    ''' Becomes True once GetLinkedFileObjectsInLibrary has filled foundFileObjects. It stays True
    ''' between runs, so a later file report can reuse the list after asking the user instead of
    ''' searching the library again.
    ''' </summary>
    Private FileObjectDataLoaded As Boolean
    ''' <summary>
    ''' Cached file objects, templates left out, loaded by GetLinkedFileObjectsInLibrary and read by
    ''' both file reports. A reload replaces it with a new list instead of clearing it.
    ''' </summary>
    Dim foundFileObjects As New List(Of Dto.File)

    ''' <summary>
    ''' Marks that the entire-library hyperlink data in foundHyperlinkObjects and HyperlinkUsage may
    ''' be reused. BulkUpdateHyperlinks sets it only after an EntireLibrary collection pass
    ''' finishes. It is cleared when the dialog reports a changed selection or when the user answers
    ''' Yes to the refresh prompt in GetObjectsToProcess.
    ''' </summary>
    Private HyperlinkObjectDataLoaded As Boolean

    ''' <summary>
    ''' Passed by reference to GetObjectsToProcess, which only ever writes False into it.
    ''' BulkInsertContent also clears it just before that call, so topic lists are always searched
    ''' afresh and never taken from a cache.
    ''' </summary>
    Private TopicObjectDataLoaded As Boolean

    ''' <summary>
    ''' Add plug-ins to menus
    ''' </summary>
    ''' <remarks>
    ''' Adds plug-ins to user interface controls
    ''' This subroutine gets called when the plug-in is loaded
    ''' </remarks>
    Public Sub New(Proxy As AitApplicationProxy)

        ' Kept in a field because the job handlers and UpdateUI need the proxy long after the
        ' constructor has returned.
        _proxy = Proxy

        ' Called before any command is registered, so it runs once per plug-in instance and before
        ' any job reads My.Settings values such as DebugLevel or Key.
        General.UpgradeSettings()

        'Set location of log file
        Logs.strLogFileName = "aitextra.log"

        'Load data for first time
        FileObjectDataLoaded = False
        HyperlinkObjectDataLoaded = False
        TopicObjectDataLoaded = False

        ' UserDomainName is the domain of the Windows account, not the account name. Upper-casing
        ' it makes the comparison below ignore case.
        Dim Username As String = UCase(Environment.UserDomainName)


        ' Sync Headings needs at least one selected object, with all of them of one type and each
        ' a topic or a book. SyncHeadings relies on this when it reads the first selected ID and
        ' uses that object's type to fill its dialog.
        _proxy.AddPluginToObjectContextMenu(New ContextMenuAddArgs With
                    {
                        .PluginName = "Sync Headings...",
                        .SelectedObjectsMin = 1,
                        .SelectedObjectsMax = 0,
                        .SelectedObjectsTypes = New AuthorIT.Extensibility.ObjectType() {AuthorIT.Extensibility.ObjectType.Topic, AuthorIT.Extensibility.ObjectType.Book},
                        .SelectedObjectsSameType = True,
                        .OnClick = AddressOf Me.SyncHeadings
                    })

        ' The Bulk Insert Content button is registered only when the upper-cased domain equals one
        ' of three fixed values. On any other machine the toolbar never offers BulkInsertContent,
        ' although the method still exists.
        If Username = "EXAMPLEDOMAIN" Or Username = "DEVUSER001" Or Username = "DEVUSER001OLD" Then
            _proxy.AddPluginToToolbar(New ToolbarAddArgs With
                {
                    .PluginName = "Bulk Insert Content...",
                    .TargetForm = TargetForm.Library,
                    .TargetGroupName = "Data",
                    .TargetButtonName = "Bulk Insert Content",
                    .IconImage = My.Resources.bulk_insert_content_32x32,
                    .Tooltip = "Bulk insert content into topics",
                    .OnClick = AddressOf Me.BulkInsertContent
                })
        End If


        ' Each toolbar button goes on the Library form in a named group, and its OnClick points to
        ' a job method of this class. The handler receives an AuthoritEventArgs carrying the
        ' user's credentials, the current selection and the current folder, which the jobs use for
        ' login and for choosing objects.
        _proxy.AddPluginToToolbar(New ToolbarAddArgs With
            {
                .PluginName = "Bulk Delete...",
                .TargetForm = TargetForm.Library,
                .TargetGroupName = "Data",
                .TargetButtonName = "Bulk Delete",
                .IconImage = My.Resources.bulk_delete,
                .Tooltip = "Bulk delete objects",
                .OnClick = AddressOf Me.BulkDelete
            })

        ' This button and the next one both read the file-object cache filled by
        ' GetLinkedFileObjectsInLibrary, so running one after the other can reuse the same loaded
        ' data.
        _proxy.AddPluginToToolbar(New ToolbarAddArgs With
            {
                .PluginName = "External Files Not Being Used by File Objects",
                .TargetForm = TargetForm.Library,
                .TargetGroupName = "Data",
                .TargetButtonName = "External Files Not Used",
                .IconImage = My.Resources.external_files_not_used_32x32,
                .Tooltip = "Check for external files not being used by File Objects",
                .OnClick = AddressOf Me.ExternalFilesNotBeingUsedByFileObjects
            })

        _proxy.AddPluginToToolbar(New ToolbarAddArgs With
            {
                .PluginName = "File Objects With Missing External Files",
                .TargetForm = TargetForm.Library,
                .TargetGroupName = "Data",
                .TargetButtonName = "Check Missing External Files",
                .IconImage = My.Resources.check_missing_external_files_32x32,
                .Tooltip = "Find File Objects that have missing external files",
                .OnClick = AddressOf Me.FileObjectsWithMissingExternalFiles
            })

        _proxy.AddPluginToToolbar(New ToolbarAddArgs With
            {
                .PluginName = "MarK Unused Objects",
                .TargetForm = TargetForm.Library,
                .TargetGroupName = "Data",
                .TargetButtonName = "Mark Unused Objects",
                .IconImage = My.Resources.mark_unused_objects,
                .Tooltip = "Check if the selected files are unused",
                .OnClick = AddressOf Me.MarkUnusedObjects
            })

        ' Unlike the context-menu entries, BulkUpdateHyperlinks lets its dialog choose the scope:
        ' the selection, the current folder, a file of IDs or the whole library.
        _proxy.AddPluginToToolbar(New ToolbarAddArgs With
            {
                .PluginName = "Bulk Update Hyperlinks",
                .TargetForm = TargetForm.Library,
                .TargetGroupName = "Data",
                .TargetButtonName = "Bulk Update Hyperlinks",
                .IconImage = My.Resources.bulk_update_hyperlinks,
                .Tooltip = "Bulk update hyperlink objects",
                .OnClick = AddressOf Me.BulkUpdateHyperlinks
            })

        ' This entry allows exactly one selected book. BulkAddObjectsToBook still checks the count
        ' and the type itself before using the selection.
        _proxy.AddPluginToObjectContextMenu(New ContextMenuAddArgs With
                    {
                        .PluginName = "Bulk Add Objects to Book...",
                        .SelectedObjectsMin = 1,
                        .SelectedObjectsMax = 1,
                        .SelectedObjectsTypes = New AuthorIT.Extensibility.ObjectType() {AuthorIT.Extensibility.ObjectType.Book},
                        .SelectedObjectsSameType = True,
                        .OnClick = AddressOf Me.BulkAddObjectsToBook
                    })
        _proxy.AddPluginToToolbar(New ToolbarAddArgs With
            {
                .PluginName = "Bulk Replace...",
                .TargetForm = TargetForm.Library,
                .TargetGroupName = "Versioning",
                .TargetButtonName = "Bulk Replace",
                .IconImage = My.Resources.bulk_replace,
                .Tooltip = "Bulk replace objects",
                .OnClick = AddressOf Me.BulkReplace
            })

        _proxy.AddPluginToToolbar(New ToolbarAddArgs With
                                      {
                                          .PluginName = "Variables Report",
                                          .TargetForm = TargetForm.Library,
                                          .TargetGroupName = "Variables",
                                          .TargetButtonName = "Variables Report",
                                          .IconImage = My.Resources.variables_report,
                                          .Tooltip = "Get a report of all user-defined variables in the library",
                                          .OnClick = AddressOf Me.VariablesReport
                                      })

    End Sub

    ''' <summary>
    ''' Inform the UI of the changes
    ''' </summary>
    ''' <remarks>
    ''' Refresh the UI
    ''' </remarks>
    Private Sub UpdateUI(ByVal ObjectID As Integer, ByVal Reason As RefreshType)
        ' Builds a refresh request for one object and hands it to the proxy. SyncHeadings calls it
        ' for every topic it gets through without an error and for every book it saves, so the
        ' client shows the new headings.
        Dim arg As New ObjectRefreshArgs
        arg.ObjectID = ObjectID
        arg.Reason = Reason
        _proxy.RefreshObject(arg)
    End Sub

    ''' <summary>
    ''' Open output file
    ''' </summary>
    ''' <remarks>
    ''' Opens output file and sets it up for writing
    ''' </remarks>
    Function OpenCSVFile(ByVal FileName As String) As Boolean

        ' Starts as success, and only a failure to create the writer turns it False. Every caller
        ' leaves its job with Exit Sub when it gets False, and that exit still runs the job's
        ' Finally logout.
        Dim result As Boolean = True

        ' Discards any half-built row left over from an earlier job, so the first AppendCSV after
        ' opening starts a new row without a leading comma.
        OutputText = ""

        Try
            ' A StreamWriter opened on a path creates the file or overwrites an existing one, so
            ' each run replaces the previous report of the same name. An empty or invalid path or
            ' a locked file raises the exception handled below.
            OutputFile = New StreamWriter(FileName)
        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: Cannot open output file: " & FileName & ", " & ex.Message)
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
            result = False
        End Try

        Return (result)

    End Function

    ''' <summary>
    ''' Close output file
    ''' </summary>
    ''' <remarks>
    ''' Closes the output file
    ''' </remarks>
    Function CloseCSVFileName() As Boolean

        ' Closing flushes the buffered rows to disk. The trial-limit exits call this before Exit
        ' Sub so the rows already built are kept, and each job's error handler calls it too, when
        ' no report may have been opened yet.
        If OutputFile IsNot Nothing Then OutputFile.Close()

    End Function

    ''' <summary>
    ''' Append text to the current line for CSV format
    ''' </summary>
    ''' <remarks>
    ''' You can use this to put columns on each row
    ''' </remarks>
    Sub AppendCSV(ByRef AppendText As String)

        ' Stays empty when the value is Nothing, so a missing value becomes an empty quoted field
        ' rather than an error.
        Dim CleanedTextForOutput As String = ""

        If AppendText IsNot Nothing Then
            ' CSV escaping doubles each double quote, so the text He said "hi" is stored as He
            ' said ""hi"" inside the surrounding quotes and reads back unchanged.
            CleanedTextForOutput = AppendText.Replace("""", """""")
        End If

        ' An empty buffer means this is the first field of the row, so no comma goes before it.
        ' Example: appending a and then b"c gives "a","b""c". Booleans and numbers passed here
        ' arrive as their text, such as True or 42.
        If OutputText = "" Then
            OutputText = """" & CleanedTextForOutput & """"
        Else
            OutputText = OutputText & ",""" & CleanedTextForOutput & """"
        End If

    End Sub

    ''' <summary>
    ''' Append number as text
    ''' </summary>
    ''' <remarks>
    ''' To output a number as text (e.g. important when you want to keep leading zeros)
    ''' </remarks>
    Sub AppendCSVNumberAsText(ByRef AppendText As String)

        Dim CleanedTextForOutput As String = AppendText

        CleanedTextForOutput.Replace("""", """""")

        ' Wraps the value as a quoted spreadsheet formula: 007 is stored as "=""007""", which a
        ' spreadsheet opens as the text 007. MarkUnusedObjects writes its Used By list this way,
        ' so a list such as 12,345 is kept as text rather than read as a number.
        If OutputText = "" Then
            OutputText = """=""""" & CleanedTextForOutput & """"""""
        Else
            OutputText = OutputText & ",""=""""" & CleanedTextForOutput & """"""""
        End If

    End Sub
    ''' <summary>
    ''' Write line
    ''' </summary>
    ''' <remarks>
    ''' Writes a line to the output file
    ''' </remarks>
    Sub WriteCSVFile()
        ' Writes the buffered row as one line and clears the buffer. Calling it with nothing
        ' appended writes an empty line, which BulkInsertContent uses as a separator. It requires
        ' OpenCSVFile to have succeeded first.
        OutputFile.WriteLine(OutputText)
        OutputText = ""

    End Sub

    ''' <summary>
    ''' Sync headings
    ''' </summary>
    ''' <remarks>
    ''' Use topic headings to set headings for books.
    ''' </remarks>
    Private Sub SyncHeadings(ByVal sender As Object, ByVal e As AuthoritEventArgs)
        ' to access the content to be processed, loop through e.SelectionIDList() which is a list of object IDs as integers

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        ' The configuration and context are built before the Try, so a failure here is not handled
        ' by this job's Catch. Everything from the login onward is inside the Try, whose Finally
        ' logs out.
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        ' Stored in the class field so that the Finally block and the re-authentication calls in
        ' the loop use the service of this run.
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            ' An empty setting leaves the current debug level as it was, so the level set by an
            ' earlier run stays in force.
            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            ' Any result other than Success ends the job here. The Exit Sub still passes through
            ' the Finally block, so Logout is called even though the login failed.
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()

            ' Setup and show progress form
            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            ' The log file is set up before the progress form is shown. If that fails, the job
            ' ends with the form created but never displayed.
            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ' Each early exit after the progress form appears enables its Close button,
                ' because the form stays open until the user dismisses it.
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting Sync Headings...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            ' A new Licence is built from the saved key on every run, so a changed key in the
            ' settings takes effect at the next job.
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim Path As String = libraryService.GetInformation().Path
            ' GetInformation is called a second time only to log the library name; the path
            ' checked below comes from the first call.
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & Path)
            'Check library path exists
            If Not Directory.Exists(Path) Then
                Logs.WriteLogDebug(1, "ERROR: Library Path does not exist: " & Path)
                MsgBox("ERROR: ERROR: Library Path does not exist: " & Path, MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Dim topicService As Services.Topic = appContext.GetServiceInstance(Of Services.Topic)()
            Dim bookService As Services.Book = appContext.GetServiceInstance(Of Services.Book)()

            Dim frmSyncHeadings As New frmSyncHeadings

            'Get the description of the selected object
            Dim IDs = e.SelectedObjectIDs
            ' Only the first selected object fills the dialog's current-heading fields. The
            ' context menu guarantees at least one ID of a single type, so IDs.First always has a
            ' value.
            Dim ObjectBrief = objectService.GetObjectBrief(IDs.First)

            'Set the headings in the form to the headings of that object.
            If ObjectBrief.ObjectType = Dto.ObjectType.Topic Then
                ' A topic's Description, PrintHeading, HelpHeading and WebHeading fill the dialog;
                ' for a book below, Description, PrintTitle, HelpTitle and WebTitle fill the same
                ' four fields.
                Dim Topic = topicService.Get(IDs.First)

                frmSyncHeadings.FirstTopicDesc = Topic.Description
                frmSyncHeadings.FirstTopicPrintHeading = Topic.PrintHeading
                frmSyncHeadings.FirstTopicHelpHeading = Topic.HelpHeading
                frmSyncHeadings.FirstTopicWebHeading = Topic.WebHeading

            ElseIf ObjectBrief.ObjectType = Dto.ObjectType.Book Then

                Dim Book = bookService.Get(IDs.First)

                frmSyncHeadings.FirstTopicDesc = Book.Description
                frmSyncHeadings.FirstTopicPrintHeading = Book.PrintTitle
                frmSyncHeadings.FirstTopicHelpHeading = Book.HelpTitle
                frmSyncHeadings.FirstTopicWebHeading = Book.WebTitle

            Else
                ' Reached only when the first object is neither a topic nor a book, which the
                ' context menu's type filter already excludes.
                Logs.WriteLogDebug(1, "ERROR: Objects must be either a book or topic.")
                MsgBox("ERROR: Objects must be either a book or topic.", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Cancelling the dialog skips all processing and only enables the Close button of the
            ' progress form.
            If frmSyncHeadings.ShowDialog() = DialogResult.OK Then

                ' The radio buttons are tested in order and the last checked one wins. With none
                ' checked, SyncFrom stays empty and every object later falls to the Case Else
                ' source, the fixed text Unknown.
                Dim SyncFrom As String = ""
                If frmSyncHeadings.rdoFromDesc.Checked Then
                    SyncFrom = "Description"
                End If
                If frmSyncHeadings.rdoFromPrint.Checked Then
                    SyncFrom = "Print"
                End If
                If frmSyncHeadings.rdoFromHelp.Checked Then
                    SyncFrom = "Help"
                End If
                If frmSyncHeadings.rdoFromWeb.Checked Then
                    SyncFrom = "Web"
                End If
                If frmSyncHeadings.rdoFromTopicText.Checked Then
                    SyncFrom = "TopicFirstPara"
                End If

                ' These values are passed unchanged to GetNewHeading for every object, so the same
                ' find, replace, prefix and suffix apply to every heading in the run.
                Dim UseRegEx As Boolean = frmSyncHeadings.chkUseRegEx.Checked
                Dim RegExFind As String = frmSyncHeadings.txtRegExFind.Text
                Dim RegExReplace As String = frmSyncHeadings.txtRegExReplace.Text
                Dim PrefixText As String = frmSyncHeadings.txtPrefixText.Text
                Dim SuffixText As String = frmSyncHeadings.txtSuffix.Text

                Logs.WriteLogDebug(1, "Starting Sync Headings...")
                Logs.WriteLogDebug(1, "Sync From: " & SyncFrom)
                Logs.WriteLogDebug(1, "Sync To Description?: " & frmSyncHeadings.chkToDesc.Checked)
                Logs.WriteLogDebug(1, "Sync To Print Heading?: " & frmSyncHeadings.chkToPrint.Checked)
                Logs.WriteLogDebug(1, "Sync To Help Heading?: " & frmSyncHeadings.chkToHelp.Checked)
                Logs.WriteLogDebug(1, "Sync To Web Heading?: " & frmSyncHeadings.chkToWeb.Checked)
                ' The topic-text option is only logged and written to the report on the machines
                ' this check accepts. The processing loop reads chkToTopicText.Checked on every
                ' machine.
                If IsBrinevanPC() Then
                    Logs.WriteLogDebug(1, "Sync To Topic Text?: " & frmSyncHeadings.chkToTopicText.Checked)
                End If
                Logs.WriteLogDebug(1, "Use Regular Expression Find and Replace?: " & UseRegEx)
                Logs.WriteLogDebug(1, "Regular Expression Find: " & RegExFind)
                Logs.WriteLogDebug(1, "Regular Expression Replace: " & RegExReplace)
                Logs.WriteLogDebug(1, "Prefix Text: " & PrefixText)
                Logs.WriteLogDebug(1, "Suffix Text: " & SuffixText)

                ' The report path comes from the dialog. If the file cannot be opened the job ends
                ' before any object is read or changed.
                If OpenCSVFile(frmSyncHeadings.txtSaveToFile.Text) Then
                    Logs.WriteLogDebug(1, "Outputting to file: " & frmSyncHeadings.txtSaveToFile.Text)

                    ' The settings are written first as two-column label and value rows, ahead of
                    ' the header row for the per-object columns.
                    AppendCSV("Sync From:") : AppendCSV(SyncFrom) : WriteCSVFile()
                    AppendCSV("Sync To Description?:") : AppendCSV(frmSyncHeadings.chkToDesc.Checked) : WriteCSVFile()
                    AppendCSV("Sync To Print Heading?:") : AppendCSV(frmSyncHeadings.chkToPrint.Checked) : WriteCSVFile()
                    AppendCSV("Sync To Help Heading?:") : AppendCSV(frmSyncHeadings.chkToHelp.Checked) : WriteCSVFile()
                    AppendCSV("Sync To Web Heading?:") : AppendCSV(frmSyncHeadings.chkToWeb.Checked) : WriteCSVFile()
                    'Disable this until display bug is solved.
                    If IsBrinevanPC() Then
                        AppendCSV("Sync to Topic Text?:") : AppendCSV(frmSyncHeadings.chkToTopicText.Checked) : WriteCSVFile()
                    End If
                    AppendCSV("Use Regular Expression Find and Replace?:") : AppendCSV(UseRegEx) : WriteCSVFile()
                    AppendCSV("Find Regular Expression:") : AppendCSV(RegExFind) : WriteCSVFile()
                    AppendCSV("Replace Regular Expression:") : AppendCSV(RegExReplace) : WriteCSVFile()
                    AppendCSV("Prefix Text:") : AppendCSV(PrefixText) : WriteCSVFile()
                    AppendCSV("Suffix Text:") : AppendCSV(SuffixText) : WriteCSVFile()

                    ' Seven header columns. Each object row fills the first six before any field
                    ' is compared and the seventh after the save attempt.
                    AppendCSV("Object ID")
                    AppendCSV("Original Description")
                    AppendCSV("Original Print Heading")
                    AppendCSV("Original Help Heading")
                    AppendCSV("Original Web Heading")
                    AppendCSV("New Description/Heading")
                    AppendCSV("Updates to Topic?")
                    WriteCSVFile()
                Else
                    Exit Sub
                End If

                ' Counts every object visited, changed or not. It is tested before it grows, so
                ' with TRIAL_LIMIT 5 and a trial licence objects 1 to 5 are processed and reaching
                ' the sixth ends the loop.
                Dim TopicsUpdated As Integer = 0
                Logs.WriteLogDebug(1, "Updating topics:")
                For Each ObjectID As Integer In IDs
                    If TopicsUpdated >= TRIAL_LIMIT And ApplicationLicence.IsTrial Then
                        Logs.WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " topics exceeded. Finishing.")
                        Exit For
                    End If

                    Logs.WriteLogDebug(1, "    Object ID: " & ObjectID)

                    ' A brief is read for each ID so that each object is routed by its own type.
                    Dim ThisObject As ObjectBrief = objectService.GetObjectBrief(ObjectID)

                    ' Process and update
                    If ThisObject.ObjectType = Dto.ObjectType.Topic Then
                        Dim CurrentTopic As Topic = topicService.Get(ThisObject.ObjectId)

                        Dim HeadingFrom As String
                        'Figure out which heading to read from
                        Select Case SyncFrom
                            Case "Description"
                                HeadingFrom = CurrentTopic.Description
                            Case "Print"
                                HeadingFrom = CurrentTopic.PrintHeading
                            Case "Help"
                                HeadingFrom = CurrentTopic.HelpHeading
                            Case "Web"
                                HeadingFrom = CurrentTopic.WebHeading
                            ' Takes the first paragraph of the topic text and keeps at most its
                            ' first 255 characters: a 300-character paragraph gives characters 1
                            ' to 255, and a shorter one is used whole.
                            Case "TopicFirstPara"
                                'Load topic text.
                                Dim TopicText As String = topicService.GetTopicTextXml(ThisObject.ObjectId)
                                'Remove all XML.

                                HeadingFrom = Mid(TopicXML.GetTopicFirstPara(TopicText), 1, 255)
                            Case Else
                                HeadingFrom = "Unknown"
                        End Select
                        Logs.WriteLogDebug(3, "    From Original: " & HeadingFrom)

                        ' Computed once per object from the chosen source; every target field
                        ' ticked in the dialog is then compared with this one value.
                        Dim NewHeading As String = GetNewHeading(UseRegEx, HeadingFrom, RegExFind, RegExReplace, PrefixText, SuffixText)

                        ' The original values are written before any field is changed, so each row
                        ' shows the state before the update, followed by the new heading.
                        AppendCSV(CurrentTopic.ObjectId)
                        AppendCSV(CurrentTopic.Description)
                        AppendCSV(CurrentTopic.PrintHeading)
                        AppendCSV(CurrentTopic.HelpHeading)
                        AppendCSV(CurrentTopic.WebHeading)
                        AppendCSV(NewHeading)

                        ' Becomes True when at least one ticked field differs from NewHeading. In
                        ' report mode (DoUpdate False) the fields are left alone but the flag is
                        ' still set, so the report shows which objects would change. Example: with
                        ' To Print and To Web ticked and a print heading already equal to
                        ' NewHeading, only a differing web heading sets the flag, and only
                        ' WebHeading is assigned in update mode.
                        Dim TopicUpdated As Boolean = False

                        If frmSyncHeadings.chkToDesc.Checked And CurrentTopic.Description <> NewHeading Then
                            If frmSyncHeadings.DoUpdate Then
                                CurrentTopic.Description = NewHeading
                            End If
                            TopicUpdated = True
                        End If
                        If frmSyncHeadings.chkToPrint.Checked And CurrentTopic.PrintHeading <> NewHeading Then
                            If frmSyncHeadings.DoUpdate Then
                                CurrentTopic.PrintHeading = NewHeading
                            End If
                            TopicUpdated = True
                        End If
                        If frmSyncHeadings.chkToHelp.Checked And CurrentTopic.HelpHeading <> NewHeading Then
                            If frmSyncHeadings.DoUpdate Then
                                CurrentTopic.HelpHeading = NewHeading
                            End If
                            TopicUpdated = True
                        End If
                        If frmSyncHeadings.chkToWeb.Checked And CurrentTopic.WebHeading <> NewHeading Then
                            If frmSyncHeadings.DoUpdate Then
                                CurrentTopic.WebHeading = NewHeading
                            End If
                            TopicUpdated = True
                        End If

                        Try
                            ' A failure here is logged, skips the topic text step for this object
                            ' and is reported as not updated; the loop goes on with the next object.
                            If TopicUpdated And frmSyncHeadings.DoUpdate Then
                                ' The topic is saved once, carrying all changed heading fields,
                                ' and only when something differed and update mode is on.
                                topicService.Update(CurrentTopic)
                            End If

                            ' Sync to Topic Text fix
                            If frmSyncHeadings.chkToTopicText.Checked Then

                                ' get the current topic contents in xml
                                Dim strTopicText As String = topicService.GetTopicTextXml(CurrentTopic.ObjectId)

                                ' strTopicText is saved only when the flag comes back True and
                                ' update mode is on. A True flag marks the object as updated in
                                ' the report even in report mode.
                                Dim TopicHeadingUpdated As Boolean
                                UpdateTopicText(strTopicText, NewHeading, TopicHeadingUpdated)
                                If TopicHeadingUpdated Then

                                    Logs.WriteLogDebug(2, "    Updating topic text: " & NewHeading)
                                    If frmSyncHeadings.DoUpdate Then
                                        topicService.SaveTopicTextFromXml(CurrentTopic.ObjectId, strTopicText)
                                    End If
                                    TopicUpdated = True

                                End If
                            End If

                            ' Runs for every topic that reaches this point, changed or not; an
                            ' exception earlier in the block skips it.
                            UpdateUI(CurrentTopic.ObjectId, RefreshType.Updated)
                        Catch ex As Exception
                            Logs.WriteLogDebug(1, "ERROR: Could not save topic: " & ObjectID & "; " & ex.Message)
                            TopicUpdated = False
                        End Try

                        ' Final column: True when something differed and no save in the block
                        ' threw. In report mode it shows what an update run would change.
                        AppendCSV(TopicUpdated)
                        WriteCSVFile()
                    ElseIf ThisObject.ObjectType = Dto.ObjectType.Book Then

                        ' Books have no topic text, so this source is refused for them. No row is
                        ' written for such a book, but it still counts toward the trial limit.
                        If SyncFrom = "TopicFirstPara" Then
                            Logs.WriteLogDebug(1, "Cannot sync from first topic paragraph for a book.")
                        Else
                            Dim CurrentBook As Book = bookService.Get(ThisObject.ObjectId)

                            Dim HeadingFrom As String
                            'Figure out which heading to read from
                            Select Case SyncFrom
                                Case "Description"
                                    HeadingFrom = CurrentBook.Description
                                Case "Print"
                                    HeadingFrom = CurrentBook.PrintTitle
                                Case "Help"
                                    HeadingFrom = CurrentBook.HelpTitle
                                Case "Web"
                                    HeadingFrom = CurrentBook.WebTitle
                                Case Else
                                    HeadingFrom = "Unknown"
                            End Select
                            Logs.WriteLogDebug(3, "    From Original: " & HeadingFrom)

                            ' Built from the book's own title fields exactly as for topics, so a
                            ' mixed run of books and topics uses the same rules.
                            Dim NewHeading As String = GetNewHeading(UseRegEx, HeadingFrom, RegExFind, RegExReplace, PrefixText, SuffixText)

                            AppendCSV(CurrentBook.ObjectId)
                            AppendCSV(CurrentBook.Description)
                            AppendCSV(CurrentBook.PrintTitle)
                            AppendCSV(CurrentBook.HelpTitle)
                            AppendCSV(CurrentBook.WebTitle)
                            AppendCSV(NewHeading)

                            ' Tracks the book despite its name; the same comparisons as for topics
                            ' decide which titles change.
                            Dim TopicUpdated As Boolean = False

                            If frmSyncHeadings.chkToDesc.Checked And CurrentBook.Description <> NewHeading Then
                                If frmSyncHeadings.DoUpdate Then
                                    CurrentBook.Description = NewHeading
                                End If
                                TopicUpdated = True
                            End If
                            If frmSyncHeadings.chkToPrint.Checked And CurrentBook.PrintTitle <> NewHeading Then
                                If frmSyncHeadings.DoUpdate Then
                                    CurrentBook.PrintTitle = NewHeading
                                End If
                                TopicUpdated = True
                            End If
                            If frmSyncHeadings.chkToHelp.Checked And CurrentBook.HelpTitle <> NewHeading Then
                                If frmSyncHeadings.DoUpdate Then
                                    CurrentBook.HelpTitle = NewHeading
                                End If
                                TopicUpdated = True
                            End If
                            If frmSyncHeadings.chkToWeb.Checked And CurrentBook.WebTitle <> NewHeading Then
                                If frmSyncHeadings.DoUpdate Then
                                    CurrentBook.WebTitle = NewHeading
                                End If
                                TopicUpdated = True
                            End If

                            Try
                                ' Unlike a topic, a book triggers a UI refresh only when it is
                                ' actually saved.
                                If TopicUpdated And frmSyncHeadings.DoUpdate Then
                                    bookService.Update(CurrentBook)
                                    UpdateUI(CurrentBook.ObjectId, RefreshType.Updated)
                                End If
                            Catch ex As Exception
                                Logs.WriteLogDebug(1, "ERROR: Could not save book: " & ObjectID & "; " & ex.Message)
                                TopicUpdated = False
                            End Try

                            AppendCSV(TopicUpdated)
                            WriteCSVFile()
                        End If
                    End If

                    ' Every processed object counts toward the trial limit, topics and books alike.
                    TopicsUpdated += 1

                    ' Show progress
                    ProgressForm.Refresh()

                    ' in case this is a check id DB or other time-consuming operation
                    AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)

                Next

                ' Reached when the loop ends normally or stops at the trial limit; on an exception
                ' the outer handler closes the report instead.
                CloseCSVFileName()

                ShowFinishDialog("Sync has finished.")
                ProgressForm.btnClose.Enabled = True
            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: In TopicReport: " & ex.Message)
            CloseCSVFileName()
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally
            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub

    ''' <summary>
    ''' Mark Unused Objects
    ''' </summary>
    ''' <remarks>
    ''' Mark all unused objects as the specified release state.
    ''' <para>
    ''' Also output a CSV file with all of the marked objects.
    ''' </para>
    ''' </remarks>
    Private Sub MarkUnusedObjects(ByVal sender As Object, ByVal e As AuthoritEventArgs)
        ' to access the content to be processed, loop through e.SelectionIDList() which is a list of object IDs as integers

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        ' The same context, login and check sequence as SyncHeadings; failures after the Try
        ' begins still end in the Finally logout.
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()
            Dim hyperlinkService As Services.Hyperlink = appContext.GetServiceInstance(Of Services.Hyperlink)()
            ' The release-state service is needed before the dialog, because the dialog offers the
            ' library's own release states as targets.
            Dim releaseStateService As Services.ReleaseState = appContext.GetServiceInstance(Of Services.ReleaseState)()

            ' Setup and show progress form
            ProgressForm = New frmProgress
            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting Mark Unused Objects...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim Path As String = libraryService.GetInformation().Path
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & Path)
            'Check library path exists
            If Not Directory.Exists(Path) Then
                Logs.WriteLogDebug(1, "ERROR: Library Path does not exist: " & Path)
                MsgBox("ERROR: ERROR: Library Path does not exist: " & Path, MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If


            'Show form asking for release state.
            Dim frmMarkUnusedObjects As New frmMarkUnusedObjects

            'Get Release States
            Dim releaseStates = releaseStateService.GetAll()

            ' Keyed by release-state ID with the state name as value. A repeated ID would make
            ' Dictionary.Add throw, which the outer handler reports.
            frmMarkUnusedObjects.ReleaseStates = New Dictionary(Of Integer, String)

            For Each State In releaseStates
                Logs.WriteLogDebug(3, "Adding State: " & State.Name & " (" & State.ReleaseStateId & ")")

                frmMarkUnusedObjects.ReleaseStates.Add(State.ReleaseStateId, State.Name)
            Next

            'Get the selected files.
            Dim IDs = e.SelectedObjectIDs

            ' This job works on the current selection only, whatever the object types in it; there
            ' is no folder or library search.
            If frmMarkUnusedObjects.ShowDialog() = DialogResult.OK Then
                Logs.WriteLogDebug(1, "Starting Mark Unused Objects...")


                ' The combo's selected value is stored as the numeric state passed later to
                ' ChangeReleaseState for every marked object.
                Dim NewReleaseState As Integer = frmMarkUnusedObjects.cmbChangeToReleaseStates.SelectedValue

                Logs.WriteLogDebug(1, "Setting to Release State: " & frmMarkUnusedObjects.cmbChangeToReleaseStates.Text & " (" & NewReleaseState & ")")

                Dim RemoveURLs As Boolean = frmMarkUnusedObjects.chkRemoveURLs.Checked

                Logs.WriteLogDebug(1, "Remove Internet URLs from Hyperlink Objects?: " & RemoveURLs)

                ' Eight columns. Used By is written with AppendCSVNumberAsText and every other
                ' column with AppendCSV.
                If OpenCSVFile(frmMarkUnusedObjects.txtSaveToFile.Text) Then
                    Logs.WriteLogDebug(1, "Outputting to file: " & frmMarkUnusedObjects.txtSaveToFile.Text)
                    AppendCSV("Object ID")
                    AppendCSV("Object Type")
                    AppendCSV("Mark as Unused?")
                    AppendCSV("Description")
                    AppendCSV("Variant Parent Object")
                    AppendCSV("Variant Unused?")
                    AppendCSV("Used By")
                    AppendCSV("Internet URLs")
                    WriteCSVFile()
                Else
                    Exit Sub
                End If

                ' This local hides the class field of the same name, so the counter used by the
                ' file reports is not touched here.
                Dim ObjectCount As Integer = 0
                For Each ObjectID As Integer In IDs

                    Dim OKToMarkAsUnused As Boolean = True
                    Dim UsedInBook As Boolean = False
                    Dim UsedBy As String = ""

                    Dim ParentObjectID As String = ""
                    Dim WebTargets As String = ""

                    Dim ThisObject As ObjectBrief = objectService.GetObjectBrief(ObjectID)

                    ' With TRIAL_LIMIT 5, objects 1 to 5 are handled and the sixth ends the loop.
                    ' The brief of that sixth object has already been read, and the report is
                    ' closed after the loop.
                    If ObjectCount >= TRIAL_LIMIT And ApplicationLicence.IsTrial Then
                        Logs.WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " topics exceeded. Finishing.")
                        Exit For
                    End If

                    Logs.WriteLogDebug(2, "Processing Object: " & ThisObject.Description & " (" & ThisObject.ObjectId & ")")

                    ' ObjectIsUsed returns True when nothing references the object, so here True
                    ' means no references were found and the object may be marked. UsedBy comes
                    ' back filled with the referencing IDs.
                    OKToMarkAsUnused = ObjectIsUsed(objectService, ThisObject, UsedBy)
                    'Check variant parent object is used.

                    If ThisObject.VariantParentId > 0 Then
                        ' A variant is never marked, whatever its own references. UsedInBook
                        ' instead records the parent's result, True when the parent has no
                        ' references, and that fills the Variant Unused? column. The parent's own
                        ' Used By list is discarded.
                        Logs.WriteLogDebug(2, "    Is a variant... looking if parent is used....")
                        ParentObjectID = ThisObject.VariantParentId
                        OKToMarkAsUnused = False
                        Dim TempParentUsedBy As String = ""
                        Dim ParentObject As ObjectBrief = objectService.GetObjectBrief(ThisObject.VariantParentId)
                        UsedInBook = ObjectIsUsed(objectService, ParentObject, TempParentUsedBy)
                    End If

                    ' Only hyperlinks fill the Internet URLs column; for other types it stays
                    ' empty.
                    If ThisObject.ObjectType = Dto.ObjectType.Hyperlink Then
                        WebTargets = WebTargetsToString(hyperlinkService, ThisObject.ObjectId)
                    End If

                    ' The row is written before any change, so in update mode it records the state
                    ' that led to the decision.
                    AppendCSV(ThisObject.ObjectId)
                    AppendCSV(ThisObject.ObjectType.ToString())
                    AppendCSV(OKToMarkAsUnused)
                    AppendCSV(ThisObject.Description)
                    AppendCSV(ParentObjectID)
                    AppendCSV(UsedInBook)
                    AppendCSVNumberAsText(UsedBy)
                    AppendCSV(WebTargets)
                    WriteCSVFile()

                    ' Changes happen only in update mode and only for objects with no references
                    ' that are not variants.
                    If frmMarkUnusedObjects.DoUpdate And OKToMarkAsUnused Then


                        ' A failure on one object is logged and the loop goes on. If the URL
                        ' removal succeeds but the state change then fails, the hyperlink keeps
                        ' its cleared URL list.
                        Try

                            'Check if hyperlink and need to remove URLs.
                            If ThisObject.ObjectType = Dto.ObjectType.Hyperlink Then
                                If RemoveURLs Then
                                    Logs.WriteLogDebug(2, "Removing URLs")
                                    Dim Hyperlink As Hyperlink = hyperlinkService.Get(ThisObject.ObjectId)
                                    ' Clearing WebTargets and saving empties the hyperlink's URL
                                    ' list before its release state changes.
                                    Hyperlink.WebTargets.Clear()
                                    hyperlinkService.Update(Hyperlink)
                                End If
                            End If

                            objectService.ChangeReleaseState(ThisObject.ObjectId, NewReleaseState)
                        Catch ex As Exception
                            Logs.WriteLogDebug(1, "ERROR: Could not update object: " & ThisObject.ObjectId & ", " & ex.Message)
                        End Try

                    End If

                    ObjectCount += 1

                    ' Show progress
                    ProgressForm.Refresh()
                    ' DoEvents lets the progress form repaint and respond during a long run; the
                    ' other jobs only call Refresh on the form.
                    Application.DoEvents()

                    AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)

                Next

                CloseCSVFileName()

                ShowFinishDialog("Mark Unused Objects has finished.")
                ProgressForm.btnClose.Enabled = True
            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            ' Unlike the other jobs' handlers, this one passes the whole exception to the logger
            ' along with the message.
            Logs.WriteLogDebugWithException(1, "ERROR: In MarkUnusedObjects: " & ex.Message, ex)
            CloseCSVFileName()
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally
            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub

    ''' <summary>
    ''' Check if object is used
    ''' </summary>
    ''' <remarks>
    ''' Returns false is the object is used, true is it isn't used.
    ''' </remarks>
    Private Function ObjectIsUsed(ByVal objectService As Services.ObjectCommon, ByVal item As ObjectBrief, ByRef UsedBy As String) As Boolean
        ' True means unused; it turns False as soon as at least one object references this one.
        Dim result As Boolean = True
        Dim relatedObjs As List(Of ObjectBrief)

        'Check object references

        UsedBy = ""

        ' Only objects that point at this one count (ReferencesThisObject); objects that this one
        ' refers to do not make it used.
        relatedObjs = objectService.GetRelated(item.ObjectId, ObjectRelationship.ReferencesThisObject)

        ' An empty list means nothing references the object, so it is reported as unused and
        ' UsedBy stays empty.
        If relatedObjs.Count <= 0 Then
            Logs.WriteLogDebug(2, "    ... no related objects. Unused. " & item.ObjectCode)
        Else
            result = False
            'Log each related object and add to a comma separated list of IDs
            Logs.WriteLogDebug(2, "    Related Objects:")
            Dim ids As New List(Of String) 'variable to hold all Ids

            For Each obj As ObjectBrief In relatedObjs
                ids.Add(obj.ObjectId)
                Logs.WriteLogDebug(2, "        " & obj.Description & " (" & obj.ObjectId & ")")
            Next

            ' Joins the referencing IDs with commas and no spaces: IDs 101, 202 and 303 give
            ' 101,202,303.
            UsedBy = String.Join(",", ids.ToArray)
            ' Capped at 1000 characters plus a marker. Example: 250 four-digit IDs give 1000
            ' digits and 249 commas, 1249 characters, cut to the first 1000 and followed by ... +
            ' more.
            If UsedBy.Length > 1000 Then
                UsedBy = Mid(UsedBy, 1, 1000) & "... + more"
            End If
        End If

        ObjectIsUsed = result

    End Function

    ''' <summary>
    ''' Get a string of web targets.
    ''' </summary>
    Private Function WebTargetsToString(ByVal hyperlinkService As Services.Hyperlink, ByVal ObjectID As Integer) As String
        Dim result As String

        Dim WebTargets As New List(Of String) 'variable to hold all Ids

        Dim Hyperlink As Hyperlink = hyperlinkService.Get(ObjectID)

        For Each WebTarget As HyperlinkWebTarget In Hyperlink.WebTargets

            ' Each target becomes its description, a spaced hyphen and its URL, and the targets
            ' are joined with commas with no space. A hyperlink with no targets gives an empty
            ' string.
            WebTargets.Add(WebTarget.Description & " - " & WebTarget.Url)
        Next

        result = String.Join(",", WebTargets.ToArray)

        WebTargetsToString = result

    End Function

    ''' <summary>
    ''' External Files Not Being Used by File Objects
    ''' </summary>
    ''' <remarks>
    ''' Look in a library for external files that are not being used by a file object.
    ''' <para>
    ''' Can be used to find external files that can be deleted.
    ''' </para>
    ''' </remarks>
    Private Sub ExternalFilesNotBeingUsedByFileObjects(ByVal sender As Object, ByVal e As AuthoritEventArgs)

        ' to access the content to be processed, loop through e.SelectionIDList() which is a list of object IDs as integers

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        ' The same context, login and check sequence as the other jobs; the library path matters
        ' here because the graphics folder is resolved under it.
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()

            ' Setup and show progress form
            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting External Files Not Being Used by File Objects...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim LibraryPath As String = libraryService.GetInformation().Path
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & LibraryPath)
            'Check library path exists
            If Not Directory.Exists(LibraryPath) Then
                Logs.WriteLogDebug(1, "ERROR: Library Path does not exist: " & LibraryPath)
                MsgBox("ERROR: ERROR: Library Path does not exist: " & LibraryPath, MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            'Can't retrieve find files in current folder.
            Dim fileService As Services.File = appContext.GetServiceInstance(Of Services.File)()

            Dim frmExternalFilesNotBeingUsedByFileObjects As New frmExternalFilesNotBeingUsedByFileObjects
            ' Pre-fills the library path, so the dialog works with the graphics folder relative to
            ' it.
            frmExternalFilesNotBeingUsedByFileObjects.txtLibraryPath.Text = LibraryPath

            If frmExternalFilesNotBeingUsedByFileObjects.ShowDialog() = DialogResult.OK Then
                'Store used files in a dictionary
                Dim FilesUsedInAIT As New Dictionary(Of String, String)

                ' Header columns Folder, File, Used in Author-it? and Object IDs; each file found
                ' in the folder then adds one row.
                If OpenCSVFile(frmExternalFilesNotBeingUsedByFileObjects.txtSaveToFile.Text) Then
                    Logs.WriteLogDebug(1, "Outputting to file: " & frmExternalFilesNotBeingUsedByFileObjects.txtSaveToFile.Text)
                    AppendCSV("Folder")
                    AppendCSV("File")
                    AppendCSV("Used in Author-it?")
                    AppendCSV("Object IDs")
                    WriteCSVFile()
                Else
                    Exit Sub
                End If


                ' Loads or reuses the cached file objects. With the prompt enabled, the user is
                ' asked whether to reload when a cache already exists.
                GetLinkedFileObjectsInLibrary(objectService, fileService, True)

                'Get the selected graphics subfolder in the library
                Dim GraphicsSubFolder As String = frmExternalFilesNotBeingUsedByFileObjects.txtGraphicsSubFolder.Text
                ' A trailing backslash is removed so the join below adds exactly one: Graphics\
                ' becomes Graphics and resolves to LibraryPath\Graphics.
                GraphicsSubFolder = GraphicsSubFolder.TrimEnd("\")
                Logs.WriteLogDebug(1, "Graphics Sub Folder: " & GraphicsSubFolder)

                'For each file object, store the file name it references based on the print, help and web tabs in author-it.
                Dim ResolvedGraphicsSubFolder As String = LibraryPath & "\" & GraphicsSubFolder

                ' Each file object adds up to three keys, one for each output tab whose source is
                ' a relative path. Keys are lower-case full paths, and a path used by several
                ' objects lists their IDs joined by semicolons.
                For Each FileObject As Dto.File In foundFileObjects
                    Logs.WriteLogDebug(2, "    " & FileObject.ObjectId)
                    AddFileObjectFileName(FileObject, "Print", FilesUsedInAIT, LibraryPath)
                    AddFileObjectFileName(FileObject, "Help", FilesUsedInAIT, LibraryPath)
                    AddFileObjectFileName(FileObject, "Web", FilesUsedInAIT, LibraryPath)

                    ' in case this is a check id DB or other time-consuming operation
                    AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                Next


                Logs.WriteLog("Number of files references in File Objects in " & GraphicsSubFolder & " folder: " & FilesUsedInAIT.Count)
                'Log the full file names
                For Each FullPath As String In FilesUsedInAIT.Keys
                    Logs.WriteLogDebug(3, "    " & FullPath & " - " & FilesUsedInAIT(FullPath))
                Next


                'Get files in Graphics folder.
                Logs.WriteLogDebug(1, "Checking files in Graphics folder: " & ResolvedGraphicsSubFolder)
                ' The folder is LibraryPath and the subfolder text joined with a backslash, as the
                ' dialog checks it: "C:\Lib" and "Graphics" give "C:\Lib\Graphics".
                Dim dirInfo As New IO.DirectoryInfo(ResolvedGraphicsSubFolder)
                ' GetFiles without arguments lists only the folder's own files, not those in its
                ' subfolders. A missing folder makes it throw, and the outer handler reports that.
                Dim files() As IO.FileInfo = dirInfo.GetFiles()

                ' Reset because the class-level counter may still hold the count of an earlier
                ' report.
                ObjectCount = 0
                For Each graphicsFile As IO.FileInfo In files

                    ObjectCount += 1
                    ' Counted before the test, so with TRIAL_LIMIT 5 a trial run writes five rows
                    ' and the sixth file ends the job after the report is closed.
                    If ObjectCount > TRIAL_LIMIT And ApplicationLicence.IsTrial Then
                        Logs.WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " objects exceeded. Finishing.")
                        CloseCSVFileName()
                        ProgressForm.btnClose.Enabled = True
                        Exit Sub
                    End If

                    ' The whole path goes through GetFullPath, as AddFileObjectFileName builds its
                    ' keys, so both sides of the lookup are built alike.
                    Dim FullFilePath As String = IO.Path.GetFullPath(ResolvedGraphicsSubFolder & "\" & graphicsFile.Name)
                    Logs.WriteLogDebug(3, FullFilePath)


                    AppendCSV(GraphicsSubFolder)
                    AppendCSV(graphicsFile.Name)
                    ' Keys were lower-cased when stored, so the lookup lower-cases too:
                    ' C:\Lib\Graphics\Logo.PNG matches a key stored as c:\lib\graphics\logo.png.
                    If FilesUsedInAIT.ContainsKey(FullFilePath.ToLower) Then
                        AppendCSV("Yes")
                        AppendCSV(FilesUsedInAIT.Item(FullFilePath.ToLower))
                    Else
                        AppendCSV("No")
                        AppendCSV("")
                    End If

                    WriteCSVFile()

                Next

                CloseCSVFileName()

                Logs.WriteLogDebug(1, "Finished.")

                ' This job ends without a finish dialog; the enabled Close button is its only sign
                ' of completion.
                ProgressForm.btnClose.Enabled = True
            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: In TopicReport: " & ex.Message)
            CloseCSVFileName()
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally


            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub

    ''' <summary>
    ''' File Objects With Missing External Files
    ''' </summary>
    ''' <remarks>
    ''' Look for file objects that are missing an external file it references.
    ''' </remarks>
    Private Sub FileObjectsWithMissingExternalFiles(ByVal sender As Object, ByVal e As AuthoritEventArgs)
        ' to access the content to be processed, loop through e.SelectionIDList() which is a list of object IDs as integers

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()

            ' Setup and show progress form
            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting File Objects with Missing Files...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim LibraryPath As String = libraryService.GetInformation().Path
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & LibraryPath)
            'Check library path exists
            If Not Directory.Exists(LibraryPath) Then
                Logs.WriteLogDebug(1, "ERROR: Library Path does not exist: " & LibraryPath)
                MsgBox("ERROR: ERROR: Library Path does not exist: " & LibraryPath, MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            'Can't retrieve find files in current folder.
            Dim fileService As Services.File = appContext.GetServiceInstance(Of Services.File)()

            Dim frmFileObjectsWithMissingExternalFiles As New frmFileObjectsWithMissingExternalFiles

            If frmFileObjectsWithMissingExternalFiles.ShowDialog() = DialogResult.OK Then

                ' Four header columns; AddExternalFileName writes one row under them for each
                ' missing file it finds.
                If OpenCSVFile(frmFileObjectsWithMissingExternalFiles.txtSaveToFile.Text) Then
                    Logs.WriteLogDebug(1, "Outputting to file: " & frmFileObjectsWithMissingExternalFiles.txtSaveToFile.Text)
                    AppendCSV("Object ID")
                    AppendCSV("Output Tab")
                    AppendCSV("Folder")
                    AppendCSV("File")
                    WriteCSVFile()

                Else
                    Exit Sub
                End If

                ' Uses the same file-object cache as the unused-files report, so the two reports
                ' can share one load.
                GetLinkedFileObjectsInLibrary(objectService, fileService, True)

                ' Reset because the counter is shared with the other file report and with
                ' VariablesReport.
                ObjectCount = 0

                Logs.WriteLogDebug(2, "Found file objects with a file name:")
                For Each FileObject As Dto.File In foundFileObjects

                    ObjectCount += 1
                    ' With TRIAL_LIMIT 5 a trial run checks five file objects; the sixth closes
                    ' the report and ends the job.
                    If ObjectCount > TRIAL_LIMIT And ApplicationLicence.IsTrial Then
                        Logs.WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " objects exceeded. Finishing.")
                        CloseCSVFileName()
                        ProgressForm.btnClose.Enabled = True
                        Exit Sub
                    End If

                    Logs.WriteLogDebug(2, "    " & FileObject.ObjectId)
                    ' Each file object is checked on all three output tabs. Tabs whose source is
                    ' not a relative path are skipped inside AddExternalFileName, so one object
                    ' gives zero to three rows.
                    AddExternalFileName(FileObject, "Print", LibraryPath)
                    AddExternalFileName(FileObject, "Help", LibraryPath)
                    AddExternalFileName(FileObject, "Web", LibraryPath)

                    ' in case this is a check id DB or other time-consuming operation
                    AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                Next


                CloseCSVFileName()

                Logs.WriteLogDebug(1, "Finished.")

                ProgressForm.btnClose.Enabled = True
            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: In TopicReport: " & ex.Message)
            CloseCSVFileName()
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally

            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub

    ''' <summary>
    ''' Variables Report
    ''' </summary>
    ''' <remarks>
    ''' Write all user-defined variables to a report
    ''' </remarks>
    Private Sub VariablesReport(ByVal sender As Object, ByVal e As AuthoritEventArgs)
        ' to access the content to be processed, loop through e.SelectionIDList() which is a list of object IDs as integers

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()
            Dim variablesService As Services.Variable = appContext.GetServiceInstance(Of Services.Variable)()


            ' Setup and show progress form
            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting Variables Report...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim Path As String = libraryService.GetInformation().Path
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & Path)
            'Check library path exists
            If Not Directory.Exists(Path) Then
                Logs.WriteLogDebug(1, "ERROR: Library Path does not exist: " & Path)
                MsgBox("ERROR: ERROR: Library Path does not exist: " & Path, MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If


            ' Reuses the missing-files dialog and retitles it; only its save-path field is read.
            Dim frmVariablesReport As New frmFileObjectsWithMissingExternalFiles
            frmVariablesReport.Text = "Variables Report"

            If frmVariablesReport.ShowDialog() = DialogResult.OK Then

                ' Eleven header columns. List of Values is filled only for list-type variables, so
                ' the other rows end one column short.
                If OpenCSVFile(frmVariablesReport.txtSaveToFile.Text) Then
                    Logs.WriteLogDebug(1, "Outputting to file: " & frmVariablesReport.txtSaveToFile.Text)
                    AppendCSV("Variable")
                    AppendCSV("Is Variant?")
                    AppendCSV("Type")
                    AppendCSV("Description")
                    AppendCSV("Default Value")
                    AppendCSV("Style")
                    AppendCSV("Is Hidden?")
                    AppendCSV("Prompt Before Publish?")
                    AppendCSV("Priority")
                    AppendCSV("Allow Multi Select?")
                    AppendCSV("List of Values")
                    WriteCSVFile()
                Else
                    Exit Sub
                End If

                ' The class-level counter is shared with the file reports, so it starts again here.
                ObjectCount = 0

                ' All variables are read in one call, and each becomes one report row in the order
                ' returned.
                Dim variables As List(Of Variable) = variablesService.GetAll()

                For Each VariableDTO As Variable In variables
                    Logs.WriteLogDebug(1, "Variable Name: " & VariableDTO.Name)

                    AppendCSV(VariableDTO.Name)
                    AppendCSV(VariableDTO.IsVariantCriteria)
                    AppendCSV(VariableDTO.VariableType.ToString())
                    AppendCSV(VariableDTO.Description)
                    ' An object-type variable shows its value followed by the referenced object ID
                    ' in brackets, for example Logo (1234).
                    If VariableDTO.VariableType = VariableType.Objects Then
                        AppendCSV(VariableDTO.Value & " (" & VariableDTO.ValueObjectId & ")")
                    Else
                        AppendCSV(VariableDTO.Value)
                    End If

                    ' StyleId -1 and 0 are written as fixed labels. Any other value is looked up
                    ' as an object, so the style's description is shown with its ID.
                    Select Case VariableDTO.StyleId
                        Case -1
                            AppendCSV("(not inherited)")
                        Case 0
                            AppendCSV("(none)")
                        Case Else
                            Dim StyleDTO As ObjectBrief = objectService.GetObjectBrief(VariableDTO.StyleId)

                            AppendCSV(StyleDTO.Description & " (" & VariableDTO.StyleId & ")")
                    End Select

                    AppendCSV(VariableDTO.IsHidden)
                    AppendCSV(VariableDTO.IsPublishPrompt)
                    AppendCSV(VariableDTO.Priority)
                    AppendCSV(VariableDTO.IsMultiSelect)
                    If VariableDTO.VariableType = VariableType.ListOfValues Then
                        ' An empty list is written as (none); otherwise the values are joined with
                        ' a comma and a space, for example Red, Green, Blue.
                        If VariableDTO.ListOfValues.Count <= 0 Then
                            AppendCSV("(none)")
                        Else
                            Dim ListOfValues = Join(VariableDTO.ListOfValues.ToArray, ", ")
                            AppendCSV(ListOfValues)
                        End If
                    End If

                    WriteCSVFile()

                    ' The row is written before the count is tested, so with TRIAL_LIMIT 5 a trial
                    ' run writes six rows: after the sixth the count is 6, which exceeds 5.
                    ObjectCount += 1
                    If ObjectCount > TRIAL_LIMIT And ApplicationLicence.IsTrial Then
                        Logs.WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " objects exceeded. Finishing.")
                        CloseCSVFileName()
                        ProgressForm.btnClose.Enabled = True
                        Exit Sub
                    End If
                Next

                CloseCSVFileName()

                Logs.WriteLogDebug(1, "Finished.")

                ProgressForm.btnClose.Enabled = True
            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: In TopicReport: " & ex.Message)
            CloseCSVFileName()
            ' This handler also writes the stack trace to the log after the message.
            Logs.WriteLogDebug(1, ex.StackTrace)
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally


            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub


    ''' <summary>
    ''' Bulk Insert Content
    ''' </summary>
    ''' <remarks>
    ''' Insert some text contents or embed a topic into topics. Also allows inserting paragraph styles for text content.
    ''' </remarks>
    Private Sub BulkInsertContent(ByVal sender As Object, ByVal e As AuthoritEventArgs)
        ' to access the content to be processed, loop through e.SelectionIDList() which is a list of object IDs as integers

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()
            Dim topicService As Services.Topic = appContext.GetServiceInstance(Of Services.Topic)()

            Dim styleService As Services.Style = appContext.GetServiceInstance(Of Services.Style)()

            ' Setup and show progress form
            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting Bulk Insert Content plug-in...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim Path As String = libraryService.GetInformation().Path
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & Path)
            ' The current folder is logged because the CurrentFolder option searches by it; an ID
            ' of 0 or less makes that option search the whole library.
            Logs.WriteLogDebug(2, "Current Folder ID: " & e.CurrentFolderId)

            Dim frmBulkInsertContent As New frmBulkInsertContent

            'Get style names
            Dim FormParaStyles As New Dictionary(Of Integer, String)
            Dim FormCharStyles As New Dictionary(Of Integer, String)
            Dim BuiltInStylesOnly As Boolean = False
            ' Fills both style dictionaries, asking for all styles rather than built-in ones only.
            ' Only the paragraph styles are given to the dialog.
            GetStyles(styleService, FormParaStyles, FormCharStyles, BuiltInStylesOnly)
            frmBulkInsertContent.FormParaStyles = FormParaStyles

            If frmBulkInsertContent.ShowDialog() = DialogResult.OK Then
                If frmBulkInsertContent.DoUpdate Then
                    Logs.WriteLogDebug(1, "Running in update mode. Topic objects will be updated.")
                Else
                    Logs.WriteLogDebug(1, "Running in report mode. Topic objects will not be updated.")
                End If

                ' The report is opened before the remaining options are read, so the setting rows
                ' below are written as each option is decided.
                If OpenCSVFile(frmBulkInsertContent.txtSaveToFile.Text) Then
                    Logs.WriteLogDebug(1, "Outputting to file: " & frmBulkInsertContent.txtSaveToFile.Text)
                Else
                    Exit Sub
                End If

                'Where do we process?
                Dim ProcessObjects As String = "SelectedObjects"
                ' Defaults to SelectedObjects; the radio tests run in order and the last checked
                ' one wins.
                If frmBulkInsertContent.rdoProcessSelectedObjects.Checked Then
                    ProcessObjects = "SelectedObjects"
                End If
                If frmBulkInsertContent.rdoProcessCurrentFolder.Checked Then
                    ProcessObjects = "CurrentFolder"
                End If
                If frmBulkInsertContent.rdoProcessFromFile.Checked Then
                    ProcessObjects = "FromFile"
                End If
                If frmBulkInsertContent.rdoProcessEntireLibrary.Checked Then
                    ProcessObjects = "EntireLibrary"
                End If

                Logs.WriteLogDebug(1, "Processing objects from: " & ProcessObjects)
                AppendCSV("Processing objects from: " & ProcessObjects) : WriteCSVFile()

                'What content to insert...

                'Insert text.
                'Reuse plug-in details from Copy Paragraph Style plug-in.
                Dim ContentToInsert As ContentToInsert
                Dim ContentToInsert_TextOrObjectID As String = ""
                ' Text mode inserts the typed text. Embed mode below holds a topic ID in the same
                ' variable instead, and checks it before any topic is read.
                If frmBulkInsertContent.rdoContentToInsert_Text.Checked Then
                    ContentToInsert = ContentToInsert.Text
                    ContentToInsert_TextOrObjectID = frmBulkInsertContent.txtContentToInsert_Text.Text
                End If

                'Embed Topic
                If frmBulkInsertContent.rdoContentToInsert_Embed.Checked Then
                    ContentToInsert = ContentToInsert.EmbedTopic
                    ContentToInsert_TextOrObjectID = frmBulkInsertContent.txtContentToInsert_Embed.Text
                    'Check ID is a topic.
                    Try
                        ' GetObjectBrief receives the typed text. A non-numeric entry or an
                        ' unknown ID throws, and the Catch below ends the job just as a non-topic
                        ' ID does.
                        Dim Embed_ObjectBrief = objectService.GetObjectBrief(ContentToInsert_TextOrObjectID)
                        If Embed_ObjectBrief.ObjectType <> Dto.ObjectType.Topic Then
                            Logs.WriteLogDebug(1, "ERROR: Topic to embed is not a topic.")
                            MsgBox("Topic to embed is not a topic.", MsgBoxStyle.Exclamation, APP_NAME)
                            CloseCSVFileName()
                            Logs.WriteLogDebug(1, "Finished.")
                            ProgressForm.btnClose.Enabled = True
                            Exit Sub
                        End If
                    Catch ex As Exception
                        Logs.WriteLogDebug(1, "ERROR: In BulkInsertContent: " & ex.Message)
                        Dim message As String = "Plugin error: " & ex.Message
                        MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
                        CloseCSVFileName()
                        Logs.WriteLogDebug(1, "Finished.")
                        ProgressForm.btnClose.Enabled = True
                        Exit Sub
                    End Try
                End If

                Logs.WriteLogDebug(1, "Context to Insert: " & GetEnumDescription(ContentToInsert) & ": " & ContentToInsert_TextOrObjectID)
                AppendCSV("Content to Insert: " & GetEnumDescription(ContentToInsert) & ": " & ContentToInsert_TextOrObjectID) : WriteCSVFile()

                'Insert Paragraph Style
                Dim InsertParaStyle As Object = frmBulkInsertContent.cmbNewParaStyle.SelectedValue
                ' Keeps whatever the combo's SelectedValue holds and hands it unchanged to
                ' InsertContextIntoTopicText for every topic.
                Logs.WriteLogDebug(1, "Insert Paragarph Style: " & frmBulkInsertContent.cmbNewParaStyle.Text & " (" & InsertParaStyle & ")")
                AppendCSV("Insert Paragarph Style: " & frmBulkInsertContent.cmbNewParaStyle.Text & " (" & InsertParaStyle & ")") : WriteCSVFile()

                Dim MatchCase As Boolean = frmBulkInsertContent.chkMatchCase.Checked
                Logs.WriteLogDebug(1, "Match Case: " & MatchCase)
                AppendCSV("Match Case: " & MatchCase) : WriteCSVFile()
                Dim MatchWholeWord As Boolean = frmBulkInsertContent.chkMatchWholeWord.Checked
                Logs.WriteLogDebug(1, "Match Whole Word: " & MatchWholeWord)
                AppendCSV("Match Whole Word: " & MatchWholeWord) : WriteCSVFile()

                ' Only the find-based positions set FindText. For before-first and after-last it
                ' stays empty, which also means no description filter when topics are searched.
                Dim TopicInsertPosition As TopicInsertPosition
                Dim FindText As String = ""
                If frmBulkInsertContent.rdoPositionToInsert_BeforeFirstPara.Checked Then
                    TopicInsertPosition = TopicXML.TopicInsertPosition.BeforeFirstPara
                End If
                If frmBulkInsertContent.rdoPositionToInsert_AfterLastPara.Checked Then
                    TopicInsertPosition = TopicXML.TopicInsertPosition.AfterLastPara
                End If
                If frmBulkInsertContent.rdoPositionToInsert_FindAndInsertAfter.Checked Then
                    TopicInsertPosition = TopicXML.TopicInsertPosition.FindAndInsertAfter
                    FindText = frmBulkInsertContent.txtFindText.Text
                End If
                If frmBulkInsertContent.rdoPositionToInsert_FindAndInsertBefore.Checked Then
                    TopicInsertPosition = TopicXML.TopicInsertPosition.FindAndInsertBefore
                    FindText = frmBulkInsertContent.txtFindText.Text
                End If
                If frmBulkInsertContent.rdoPositionToInsert_FindAndReplace.Checked Then
                    TopicInsertPosition = TopicXML.TopicInsertPosition.FindAndReplace
                    FindText = frmBulkInsertContent.txtFindText.Text
                End If

                Logs.WriteLogDebug(1, "Insert Position: " & GetEnumDescription(TopicInsertPosition))
                AppendCSV("Insert position: " & GetEnumDescription(TopicInsertPosition)) : WriteCSVFile()

                Logs.WriteLogDebug(1, "Find Text: " & FindText)
                If FindText <> "" Then
                    AppendCSV("Find Text: " & FindText) : WriteCSVFile()
                End If

                'Where do we process?
                Dim ProcessObjectFromFileName As String = ""
                If ProcessObjects = "FromFile" Then
                    ProcessObjectFromFileName = frmBulkInsertContent.txtProcessObjectFromFile.Text
                    Logs.WriteLogDebug(1, "    File name: " & ProcessObjectFromFileName)
                    AppendCSV("Reading Objects From File name: " & ProcessObjectFromFileName) : WriteCSVFile()
                End If

                ' An empty call writes a blank line between the settings block and the header row.
                WriteCSVFile()

                AppendCSV("Topic Object ID") : AppendCSV("Description") : AppendCSV("Topic Updated") : WriteCSVFile()

                ' we have our IDs, so let's look up more info
                Dim foundObjects As New List(Of ObjectBrief)

                'Finding the list of topic objects
                TopicObjectDataLoaded = False
                ' The flag is cleared just before this call, so the Entire Library prompt never
                ' appears for topics and the list is always loaded fresh. The find text of a
                ' find-based position is passed on and narrows folder and library searches by
                ' description.
                GetObjectsToProcess(ProcessObjects, TopicObjectDataLoaded, Dto.ObjectType.Topic, e.SelectedObjectIDs, ProcessObjectFromFileName, e.CurrentFolderId, FindText, objectService, foundObjects)

                ' Progress is logged when the count before a topic is a multiple of 1000, that is
                ' before topics 1, 1001, 2001 and so on.
                Dim IntervalToLog As Integer = 1000

                ' Counts topics visited, including those skipped for self-embedding. The trial
                ' test adds one before comparing, so with TRIAL_LIMIT 5 topics 1 to 4 are
                ' processed and reaching the fifth ends the job after the report is closed.
                Dim ObjectsProcessed As Integer = 0
                ' Counts successful saves only; in report mode it stays 0 and is not logged.
                Dim UpdatedObjects As Integer = 0

                'For each object
                For Each objb As ObjectBrief In foundObjects

                    'Check if we hit the trial limit
                    If ObjectsProcessed + 1 >= TRIAL_LIMIT And ApplicationLicence.IsTrial Then
                        Logs.WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " objects exceeded. Finishing.")
                        CloseCSVFileName()
                        ProgressForm.btnClose.Enabled = True
                        Exit Sub
                    End If

                    'Log every interval
                    If ObjectsProcessed Mod IntervalToLog = 0 Then
                        Logs.WriteLogDebug(1, "Processed " & ObjectsProcessed & " topics...")
                    End If

                    Logs.WriteLogDebug(1, "Processing Topic: " & objb.ObjectId)

                    ObjectsProcessed += 1

                    'Check not embdding ID into itself.
                    If frmBulkInsertContent.rdoContentToInsert_Embed.Checked Then
                        ' Embedding a topic into itself is refused. The topic gets no report row,
                        ' but it has already been counted as processed.
                        If objb.ObjectId = ContentToInsert_TextOrObjectID Then
                            Logs.WriteLogDebug(1, "WARNING: Cannot process this topic - it would embed a topic into itself: " & objb.ObjectId)
                            Continue For

                        End If
                    End If

                    ' Read fresh for each topic. The string passed to InsertContextIntoTopicText
                    ' is what gets logged and saved afterwards, and TopicUpdated comes back from
                    ' the same call.
                    Dim TopicTextXML As String = topicService.GetTopicTextXml(objb.ObjectId)
                    'Insert paragraphs.
                    Dim TopicUpdated As Boolean = False
                    TopicXML.InsertContextIntoTopicText(TopicTextXML, TopicInsertPosition, ContentToInsert, FindText, MatchCase, MatchWholeWord, ContentToInsert_TextOrObjectID, InsertParaStyle, TopicUpdated)

                    Logs.WriteLogDebug(2, "Topic Updated: " & TopicUpdated)
                    Logs.WriteLogDebug(2, " After: " & TopicTextXML)

                    'Store if topic 
                    If TopicUpdated And frmBulkInsertContent.DoUpdate Then
                        Try
                            topicService.SaveTopicTextFromXml(objb.ObjectId, TopicTextXML)
                            UpdatedObjects += 1
                        Catch myEx As Exception
                            Logs.WriteLogDebug(1, "ERROR: Updating Topic: " & objb.ObjectId & ": " & myEx.Message & System.Environment.NewLine & myEx.StackTrace)
                            ' A failed save sets the report column to False and leaves
                            ' UpdatedObjects unchanged; the loop goes on with the next topic.
                            TopicUpdated = False
                        End Try
                    End If

                    'Store output.
                    AppendCSV(objb.ObjectId) : AppendCSV(objb.Description)
                    AppendCSV(TopicUpdated)
                    WriteCSVFile()

                    'Re-Authenticate
                    AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                Next

                'Show objects updated.
                If frmBulkInsertContent.DoUpdate Then
                    Logs.WriteLogDebug(1, UpdatedObjects & " topics updated.")
                End If
                Logs.WriteLogDebug(1, ObjectsProcessed & " topics processed.")

                CloseCSVFileName()

                Logs.WriteLogDebug(1, "Finished.")

                ProgressForm.btnClose.Enabled = True
            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: In BulkInsertContent: " & ex.Message)
            CloseCSVFileName()
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally


            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub

    ''' <summary>
    ''' Bulk Update Hyperlinks
    ''' </summary>
    ''' <remarks>
    ''' Bulk update hyperlink objects to change their web target.
    ''' Allows using a simple find and replace or regular expressions.
    ''' </remarks>
    Private Sub BulkUpdateHyperlinks(ByVal sender As Object, ByVal e As AuthoritEventArgs)

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()
            Dim hyperlinkService As Services.Hyperlink = appContext.GetServiceInstance(Of Services.Hyperlink)()

            ' Setup and show progress form
            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting Bulk Update Hyperlinks plug-in...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim Path As String = libraryService.GetInformation().Path
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & Path)
            Logs.WriteLogDebug(2, "Current Folder ID: " & e.CurrentFolderId)

            Dim frmBulkUpdateHyperlinks As New frmBulkUpdateHyperlinks

            If frmBulkUpdateHyperlinks.ShowDialog() = DialogResult.OK Then

                ' A changed selection in the dialog invalidates the cached entire-library
                ' hyperlink data, so it is collected again below.
                If frmBulkUpdateHyperlinks.HyperlinksToProcessChanged Then
                    HyperlinkObjectDataLoaded = False
                End If

                ' The mode only decides whether hyperlinks are saved; the report rows are written
                ' in both modes.
                If frmBulkUpdateHyperlinks.DoUpdate Then
                    Logs.WriteLogDebug(1, "Running in update mode. Hyperlink objects will be updated.")
                Else
                    Logs.WriteLogDebug(1, "Running in report mode. Hyperlink objects will not be updated.")
                End If

                If OpenCSVFile(frmBulkUpdateHyperlinks.txtSaveToFile.Text) Then
                    Logs.WriteLogDebug(1, "Outputting to file: " & frmBulkUpdateHyperlinks.txtSaveToFile.Text)
                Else
                    Exit Sub
                End If

                'Where do we process?
                Dim ProcessObjects As String = "SelectedObjects"
                If frmBulkUpdateHyperlinks.rdoProcessSelectedObjects.Checked Then
                    ProcessObjects = "SelectedObjects"
                End If
                If frmBulkUpdateHyperlinks.rdoProcessCurrentFolder.Checked Then
                    ProcessObjects = "CurrentFolder"
                End If
                If frmBulkUpdateHyperlinks.rdoProcessFromFile.Checked Then
                    ProcessObjects = "FromFile"
                End If
                If frmBulkUpdateHyperlinks.rdoProcessEntireLibrary.Checked Then
                    ProcessObjects = "EntireLibrary"
                End If

                Logs.WriteLogDebug(1, "Processing objects from: " & ProcessObjects)
                AppendCSV("Processing objects from: " & ProcessObjects) : WriteCSVFile()

                'Where do we process?
                Dim ProcessObjectFromFileName As String = ""
                If ProcessObjects = "FromFile" Then
                    ProcessObjectFromFileName = frmBulkUpdateHyperlinks.txtProcessObjectFromFile.Text
                    Logs.WriteLogDebug(1, "    File name: " & ProcessObjectFromFileName)
                    AppendCSV("Reading Objects From File name: " & ProcessObjectFromFileName) : WriteCSVFile()
                End If


                'Are the find terms exact match or regular expression?
                Dim ExactMatch As Boolean = False
                If frmBulkUpdateHyperlinks.chkExactMatch.Checked Then
                    ExactMatch = True
                End If
                Logs.WriteLogDebug(1, "Exact Match: " & ExactMatch)
                AppendCSV("Exact Match?: " & ExactMatch) : WriteCSVFile()

                'Search term to find
                Dim FindText As String = frmBulkUpdateHyperlinks.txtFindText.Text

                'Replacement term.
                Dim ReplaceText As String = frmBulkUpdateHyperlinks.txtReplaceText.Text

                'Get find and replace terms from file?
                'Explain File Name commas between pairs.
                Dim FindAndReplaceTermsFromFile As Boolean = False
                Dim FindAndReplaceTermsFileName As String = ""
                ' Terms come from a file only when both the from-file box and Exact Match are
                ' ticked; otherwise the single find and replace fields are used.
                If frmBulkUpdateHyperlinks.chkFindAndReplaceFromFile.Checked And frmBulkUpdateHyperlinks.chkExactMatch.Checked Then
                    FindAndReplaceTermsFromFile = True
                    FindAndReplaceTermsFileName = frmBulkUpdateHyperlinks.txtFindAndReplaceFromFile.Text

                    Logs.WriteLogDebug(1, "Get Find and Replace Terms From File?: " & FindAndReplaceTermsFromFile)
                    AppendCSV("Get Find and Replace Terms From File?: " & FindAndReplaceTermsFromFile) : WriteCSVFile()
                    Logs.WriteLogDebug(1, "                            From File: " & FindAndReplaceTermsFileName)
                    AppendCSV("From File: " & FindAndReplaceTermsFileName) : WriteCSVFile()

                Else
                    Logs.WriteLogDebug(1, "Find Term: " & FindText)
                    AppendCSV("Find Term: " & FindText) : WriteCSVFile()

                    Logs.WriteLogDebug(1, "Replace Term: " & ReplaceText)
                    AppendCSV("Replace Term: " & ReplaceText) : WriteCSVFile()

                End If

                'Use reg exp matcing?
                Dim UseRegularExpressionMatching As Boolean = False
                ' Regular expressions take effect only when Exact Match is off, because the
                ' branches below test ExactMatch first.
                If frmBulkUpdateHyperlinks.chkUseRegEx.Checked Then
                    UseRegularExpressionMatching = True
                End If
                Logs.WriteLogDebug(1, "Use Regular Expression Matching: " & UseRegularExpressionMatching)
                AppendCSV("Use Regular Expression Matching: " & UseRegularExpressionMatching) : WriteCSVFile()

                ' Four header columns; each matching web target, not each hyperlink object, adds
                ' one row.
                AppendCSV("Hyperlink Object ID") : AppendCSV("Description") : AppendCSV("Current URL") : AppendCSV("New URL") : WriteCSVFile()
                'Where do we find the hyperlink objects to update from.
                'Module level to keep the value stored in future runs of the reports.'

                'Get list of relevant objects to process.
                GetObjectsToProcess(ProcessObjects, HyperlinkObjectDataLoaded, Dto.ObjectType.Hyperlink, e.SelectedObjectIDs, ProcessObjectFromFileName, e.CurrentFolderId, "", objectService, foundHyperlinkObjects)

                'We have our list of objects now loop through them once.

                Dim IntervalToLog As Integer = 1000

                ' Counts matching web targets. The regex and plain branches set it to 0 before
                ' counting, and its value is logged only in update mode.
                Dim URLsUpdated As Integer = 0


                'Check if we use the hyperlink history to query hyperlink usage.
                If ProcessObjects = "EntireLibrary" And HyperlinkObjectDataLoaded Then
                    'we're re-using the data from the last time we ran this plug-in.
                    Logs.WriteLogDebug(1, "WARNING: Re-using library hyperlink data from the first time you ran this plug-in. If you have updated hyperlink objects since, re-start Author-it and run the plug-in again.")
                Else

                    'Initialise the data object to store all the hyberlink information.
                    HyperlinkUsage = New List(Of WebTargetUse)

                    'Loop through every object and store the required info.
                    Dim ObjectsProcessed As Integer = 1

                    ' The counter starts at 1 and is tested before it grows, so with TRIAL_LIMIT 5
                    ' a trial run reads four hyperlinks and the fifth ends the job. Matching
                    ' happens after this loop, so that run writes no URL rows and leaves the cache
                    ' flag unset.
                    For Each objb As ObjectBrief In foundHyperlinkObjects

                        'Check if we hit the trial limit
                        If ObjectsProcessed >= TRIAL_LIMIT And ApplicationLicence.IsTrial Then
                            Logs.WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " objects exceeded. Finishing.")
                            CloseCSVFileName()
                            ProgressForm.btnClose.Enabled = True
                            Exit Sub
                        End If

                        'Log every interval
                        If ObjectsProcessed Mod IntervalToLog = 0 Then
                            Logs.WriteLogDebug(1, "Processed " & ObjectsProcessed & " hyperlinks...")
                        End If

                        Logs.WriteLogDebug(2, "Processing Hyperlink: " & objb.ObjectId)
                        ObjectsProcessed += 1

                        ' Each hyperlink is loaded in full for its web targets, and the loaded
                        ' object is shared by all of its entries, so several changes to one object
                        ' add up before each save.
                        Dim hlink As Hyperlink = hyperlinkService.Get(objb.ObjectId)
                        Dim URLPosition As Integer = 0
                        For Each weburl As HyperlinkWebTarget In hlink.WebTargets

                            Dim LinkUsage As New WebTargetUse
                            LinkUsage.URL = weburl.Url
                            ' The index of the target within WebTargets, used later to write the
                            ' new URL back into the same slot.
                            LinkUsage.URLPosition = URLPosition
                            LinkUsage.Description = LinkUsage.Description
                            LinkUsage.HyperlinkObject = hlink

                            HyperlinkUsage.Add(LinkUsage)

                            Logs.WriteLogDebug(3, "    " & weburl.Url)

                            URLPosition += 1

                        Next
                        AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                    Next

                    ' Only an EntireLibrary pass is cached. On the next EntireLibrary run
                    ' GetObjectsToProcess offers to reuse it, and answering No keeps both the
                    ' object list and these entries, including URLs changed by earlier update
                    ' runs.
                    If ProcessObjects = "EntireLibrary" Then
                        HyperlinkObjectDataLoaded = True
                    End If

                End If

                Logs.WriteLogDebug(1, "Finished getting hyperlink objects data.")

                'We've stored all the hyperlink data, now go and update the data.
                If ExactMatch Then

                    ' Keys are find terms: the dialog supplies a single pair here, while a file
                    ' may supply many.
                    Dim FindAndReplaceTerms As New Dictionary(Of String, String)
                    If FindAndReplaceTermsFromFile Then
                        GetTermsFromFile(FindAndReplaceTermsFileName, FindAndReplaceTerms)
                    Else
                        FindAndReplaceTerms.Add(FindText, ReplaceText)
                    End If
                    For Each FindTerm As String In FindAndReplaceTerms.Keys
                        Logs.WriteLogDebug(1, "Finding and Replacing:" & FindTerm & " => " & FindAndReplaceTerms(FindTerm))

                        ' Whole-URL, case-sensitive comparison: only entries whose URL equals the
                        ' term exactly are changed.
                        Dim CurrentHyperlinkUsage = (From hlink In HyperlinkUsage Where hlink.URL = FindTerm)

                        For Each hlink As WebTargetUse In CurrentHyperlinkUsage

                            URLsUpdated += 1
                            Dim NewURL As String = FindAndReplaceTerms(FindTerm)

                            AppendCSV(hlink.HyperlinkObject.ObjectId)
                            AppendCSV(hlink.HyperlinkObject.Description)
                            AppendCSV(hlink.URL)
                            AppendCSV(NewURL)
                            WriteCSVFile()

                            If frmBulkUpdateHyperlinks.DoUpdate Then
                                Logs.WriteLogDebug(1, "Updating Hyperlink: " & hlink.HyperlinkObject.Description & " (" & hlink.HyperlinkObject.ObjectId & "): " & hlink.URL & " => " & NewURL)
                                ' Because the stored URL changes in update mode, a term handled
                                ' later that equals this replacement matches the entry again. In
                                ' report mode the URLs stay as they were, so chained terms report
                                ' differently from an update run.
                                hlink.URL = NewURL
                                Dim CurrentHyperlink = hlink.HyperlinkObject
                                ' Writes into the target at its recorded index and then saves the
                                ' whole hyperlink object; a failed save is logged and the loop
                                ' continues.
                                CurrentHyperlink.WebTargets(hlink.URLPosition).Url = NewURL
                                Try
                                    hyperlinkService.Update(CurrentHyperlink)
                                Catch ex As Exception
                                    Logs.WriteLogDebug(1, "ERROR: Could not update hyperlink object: " & hlink.HyperlinkObject.Description & " (" & hlink.HyperlinkObject.ObjectId & "): " & ex.Message)
                                End Try
                            End If

                            AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                        Next

                    Next

                ElseIf UseRegularExpressionMatching Then
                    ' An invalid pattern makes the Regex constructor throw, which ends the job
                    ' through the outer handler. No options are passed, so matching is
                    ' case-sensitive.
                    Dim RegexExpression As New Regex(FindText)
                    ' The query yields anonymous items whose hlink member is the stored entry,
                    ' hence hlink.hlink below. It is evaluated once for Count and again by the For
                    ' Each.
                    Dim CurrentHyperlinkUsage = From hlink In HyperlinkUsage Select hlink, matches = RegexExpression.Matches(hlink.URL) Where matches.Count > 0

                    Logs.WriteLogDebug(1, "Number of matches: " & CurrentHyperlinkUsage.Count)

                    URLsUpdated = 0
                    For Each hlink In CurrentHyperlinkUsage
                        URLsUpdated += 1
                        Dim ReplacedOK As Boolean
                        Dim NewURL As String = GetRegExpResult(True, hlink.hlink.URL, FindText, ReplaceText, ReplacedOK)

                        AppendCSV(hlink.hlink.HyperlinkObject.ObjectId)
                        AppendCSV(hlink.hlink.HyperlinkObject.Description)
                        AppendCSV(hlink.hlink.URL)
                        AppendCSV(NewURL)
                        WriteCSVFile()


                        If frmBulkUpdateHyperlinks.DoUpdate Then
                            Logs.WriteLogDebug(1, "Updating Hyperlink: " & hlink.hlink.HyperlinkObject.Description & " (" & hlink.hlink.HyperlinkObject.ObjectId & "): " & hlink.hlink.URL & " => " & NewURL)
                            hlink.hlink.URL = NewURL
                            Dim CurrentHyperlink = hlink.hlink.HyperlinkObject
                            CurrentHyperlink.WebTargets(hlink.hlink.URLPosition).Url = NewURL
                            Try
                                hyperlinkService.Update(CurrentHyperlink)
                            Catch ex As Exception
                                Logs.WriteLogDebug(1, "ERROR: Could not update hyperlink object: " & hlink.hlink.HyperlinkObject.Description & " (" & hlink.hlink.HyperlinkObject.ObjectId & "): " & ex.Message)
                            End Try
                        End If

                        AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                    Next

                Else
                    'Replace all parts of the URL that matched.
                    URLsUpdated = 0
                    ' Plain mode uses a case-sensitive substring match, and String.Replace swaps
                    ' every occurrence: find old and replace new turn /old/a/old into /new/a/new.
                    ' An empty find text matches every URL, and String.Replace then throws, which
                    ' the outer handler reports.
                    Dim CurrentHyperlinkUsage = (From hlink In HyperlinkUsage Where hlink.URL.Contains(FindText))

                    For Each hlink As WebTargetUse In CurrentHyperlinkUsage

                        URLsUpdated += 1
                        Dim NewURL As String = hlink.URL.Replace(FindText, ReplaceText)

                        AppendCSV(hlink.HyperlinkObject.ObjectId)
                        AppendCSV(hlink.HyperlinkObject.Description)
                        AppendCSV(hlink.URL)
                        AppendCSV(NewURL)
                        WriteCSVFile()

                        If frmBulkUpdateHyperlinks.DoUpdate Then
                            Logs.WriteLogDebug(1, "Updating Hyperlink: " & hlink.HyperlinkObject.Description & " (" & hlink.HyperlinkObject.ObjectId & "): " & hlink.URL & " => " & NewURL)
                            hlink.URL = NewURL
                            Dim CurrentHyperlink = hlink.HyperlinkObject
                            CurrentHyperlink.WebTargets(hlink.URLPosition).Url = NewURL
                            Try
                                hyperlinkService.Update(CurrentHyperlink)
                            Catch ex As Exception
                                Logs.WriteLogDebug(1, "ERROR: Could not update hyperlink object: " & hlink.HyperlinkObject.Description & " (" & hlink.HyperlinkObject.ObjectId & "): " & ex.Message)
                            End Try
                        End If

                        AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                    Next


                End If

                'Show objects updated.
                If frmBulkUpdateHyperlinks.DoUpdate Then
                    Logs.WriteLogDebug(1, URLsUpdated & " hyperlink URLs updated.")
                End If

                CloseCSVFileName()

                Logs.WriteLogDebug(1, "Finished.")

                ProgressForm.btnClose.Enabled = True
            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: In BulkUpdateHyperlinks: " & ex.Message)
            CloseCSVFileName()
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally


            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub

    'Module level variables to store the hyperlink objects.
    Dim foundHyperlinkObjects As New List(Of ObjectBrief)
    ''' <summary>
    ''' Class-level, so the hyperlink object list and the per-URL entries survive between runs of
    ''' BulkUpdateHyperlinks and can be reused while HyperlinkObjectDataLoaded is True.
    ''' </summary>
    Dim HyperlinkUsage As New List(Of WebTargetUse)

    ''' <summary>
    ''' Get list of file objects linked to files.
    ''' </summary>
    ''' <remarks>
    ''' All of the below code is repeated in several places
    ''' </remarks>
    Public Sub GetLinkedFileObjectsInLibrary(ByVal objectService As Services.ObjectCommon, ByVal fileService As Services.File, ByVal PromptToRefreshData As Boolean)

        'Add a criteria specifying we want to find a particular file type
        Dim criteria = New ObjectSearchCriteria
        Dim ObjectCriterias As New List(Of ObjectSearchCriteria)

        'Looking in library tab for this. To do: get the same information for topics.
        If FileObjectDataLoaded And PromptToRefreshData Then
            'we have already loaded and don't need to refresh data.
            If MsgBox("The file object data has been cached from the last time you ran this function. Do you want to refresh the data? " & System.Environment.NewLine & System.Environment.NewLine & "You might want to do this if you have add/updated/removed any file objects.", _
                      vbYesNo + vbQuestion, APP_NAME) = DialogResult.Yes Then
                ' MsgBox returns a MsgBoxResult, compared here with DialogResult.Yes; both enums
                ' give Yes the value 6. Answering Yes clears the flag so the search below runs
                ' again.
                FileObjectDataLoaded = False
            End If
        End If

        ' When data is cached and the caller passes False for the prompt, the cache is reused
        ' without asking.
        If Not FileObjectDataLoaded Then

            'Initialise the data object to store all the file information.
            foundFileObjects = New List(Of Dto.File)

            Logs.WriteLogDebug(1, "Loading file object data. This may take some time....")

            ' One criterion only, the File object type, with results sorted by object ID
            ' ascending.
            criteria.Field = ObjectSearchField.ObjectType
            criteria.Value = Dto.ObjectType.File
            ObjectCriterias.Add(criteria)

            ' Search using the criteria
            Dim foundObjects As List(Of ObjectBrief) = objectService.Search(ObjectCriterias, ObjectListSort.ObjectId, SortDirection.Ascending)

            'Load each file object and store the web target.
            For Each objb As ObjectBrief In foundObjects
                ' Template objects are left out. Each remaining object is loaded in full, because
                ' the reports need its directories, file names and source types for each tab.
                If Not objb.IsTemplate Then
                    Dim currObj As Dto.File = fileService.Get(objb.ObjectId)

                    Logs.WriteLogDebug(3, "Object ID: " & objb.ObjectId)
                    'Store the file parameters.
                    foundFileObjects.Add(currObj)
                End If
            Next

            FileObjectDataLoaded = True
        Else
            Logs.WriteLogDebug(1, "WARNING: File object data already loaded. Restart Author-it to refresh the file object data.")
        End If

        Logs.WriteLogDebug(1, "Number of file objects in library : " & foundFileObjects.Count)

        For Each x As Dto.File In foundFileObjects
            Logs.WriteLogDebug(4, "    " & x.WebFileName)

        Next


    End Sub

    ''' <summary>
    ''' Get objects to process.
    ''' </summary>
    ''' <remarks>
    ''' All of the below code is repeated in several places to allow processing of the objects from a range of selectin options.
    ''' </remarks>
    Public Sub GetObjectsToProcess(ByVal ProcessObjects As String, ByRef EntireLibraryDataLoaded As Boolean, ByVal ProcessObjectType As Dto.ObjectType, ByVal SelectedObjects As List(Of Integer), ByVal FromFileName As String, ByVal CurrentFolderID As Integer, ByVal FindText As String, objectService As Services.ObjectCommon, ByRef foundObjects As List(Of ObjectBrief))


        Dim ObjectCriterias As New List(Of ObjectSearchCriteria)

        'Determine which objects need to be processed.
        Logs.WriteLogDebug(1, "Loading objects to process...")

        'Check if already processed data for the library
        If ProcessObjects = "EntireLibrary" And EntireLibraryDataLoaded Then
            'we have already loaded and don't need to refresh data.
            If MsgBox("The object data has been cached from the last time you ran this function. Do you want to refresh the data? " & System.Environment.NewLine & System.Environment.NewLine & "You might want to do this if you have add/updated/removed any objects.", _
                      vbYesNo + vbQuestion, APP_NAME) = DialogResult.No Then

                ' Answering No leaves foundObjects as the caller passed it, so the caller keeps
                ' its previous list. That list only carries over when it outlives the call, as the
                ' class-level foundHyperlinkObjects does.
                Logs.WriteLogDebug(2, "Not loading objects again.")
                Exit Sub
            End If
            ' Answering Yes clears the caller's flag, so that the caller loads its data again.
            EntireLibraryDataLoaded = False
        End If


        'Initialise the data object to store all the file information.
        foundObjects = New List(Of ObjectBrief)

        ' Both options search for objects of the requested type that are not deleted, sorted by
        ' description. A folder criterion is added only for CurrentFolder with a positive folder
        ' ID, so CurrentFolder with ID 0 searches the whole library.
        If ProcessObjects = "CurrentFolder" Or ProcessObjects = "EntireLibrary" Then

            'Add a criteria specifying we want to find a particular file type
            Dim criteria = New ObjectSearchCriteria
            Dim criteriaIgnoreDeleted = New ObjectSearchCriteria
            Dim FindCurrentFolderCriteria = New ObjectSearchCriteria

            Logs.WriteLogDebug(1, "Loading object data. This may take some time....")

            criteria.Field = ObjectSearchField.ObjectType
            criteria.Value = ProcessObjectType
            ObjectCriterias.Add(criteria)

            'If ignore deleted.
            criteriaIgnoreDeleted.Field = ObjectSearchField.IsDeleted
            criteriaIgnoreDeleted.Value = False
            ObjectCriterias.Add(criteriaIgnoreDeleted)

            'Add criteria to only search the current folder.
            If ProcessObjects = "CurrentFolder" And CurrentFolderID > 0 Then
                Logs.WriteLogDebug(1, "Seraching current folder only.")

                FindCurrentFolderCriteria.Field = ObjectSearchField.Folder
                FindCurrentFolderCriteria.Value = CurrentFolderID
                ObjectCriterias.Add(FindCurrentFolderCriteria)

            End If

            ' A non-empty FindText adds a Description criterion, so only objects whose description
            ' matches it are returned.
            If FindText <> "" Then
                'User has specified a find text string to add to the criteria.
                Dim FindField = New ObjectSearchCriteria
                FindField.Field = ObjectSearchField.Description
                FindField.Value = FindText
                ObjectCriterias.Add(FindField)
            End If

            ' Search using the criteria
            foundObjects = objectService.Search(ObjectCriterias, ObjectListSort.Description, SortDirection.Ascending)

        ElseIf ProcessObjects = "SelectedObjects" Then
            Logs.WriteLogDebug(1, "Loading object data from selected objects...")
            ' Objects of other types in the selection are dropped without a log entry.
            For Each ID As Integer In SelectedObjects
                Dim ThisObject As ObjectBrief = objectService.GetObjectBrief(ID)
                If ThisObject.ObjectType = ProcessObjectType Then
                    foundObjects.Add(ThisObject)
                End If
            Next
        ElseIf ProcessObjects = "FromFile" Then
            'Load each object from the file, one ID per file per line. Spaces are ignored.                
            If My.Computer.FileSystem.FileExists(FromFileName) Then

                ' Each line is trimmed and parsed as an Int32. Blank, non-numeric, missing and
                ' wrong-type entries are each logged and skipped; a line holding 1234 with spaces
                ' around it is read as 1234.
                Logs.WriteLogDebug(1, "Reading objects to process from file: " & FromFileName)
                Try

                    ' ReadLines reads lazily as the loop runs, so a read failure part-way ends the
                    ' loop with the objects found so far.
                    Dim _LineByLineText As IEnumerable(Of String) = IO.File.ReadLines(FromFileName)

                    For Each _textLine As String In _LineByLineText
                        ' A failure on one line, such as a lookup error, skips only that line.
                        Try
                            _textLine = _textLine.Trim
                            Dim TestForID As Integer
                            If Int32.TryParse(_textLine, TestForID) Then
                                'check if exists.
                                Dim ThisObject As ObjectBrief
                                If objectService.CheckExists(TestForID) Then
                                    ThisObject = objectService.GetObjectBrief(TestForID)
                                    If ThisObject.ObjectType = ProcessObjectType Then
                                        Logs.WriteLogDebug(1, "    Object Added to list: " & _textLine)
                                        foundObjects.Add(ThisObject)
                                    Else
                                        Logs.WriteLogDebug(1, "    Object is not the correct type object: " & _textLine)
                                    End If
                                Else
                                    Logs.WriteLogDebug(1, "    Object does not exist in library: " & _textLine)
                                End If
                            Else
                                Logs.WriteLogDebug(1, "    Invalid Object ID: " & _textLine)
                            End If
                        Catch ex As Exception
                            Logs.WriteLogDebug(1, "    Could not process object: " & _textLine & vbNewLine & ex.Message)
                        End Try
                    Next
                Catch ex As Exception
                    Logs.WriteLogDebug(1, "ERROR: Unexpected error when reading from file: " & FromFileName & vbNewLine & ex.Message)
                End Try
            Else
                Logs.WriteLogDebug(1, "ERROR: Could not read from file: " & FromFileName)
            End If
        End If

        Logs.WriteLogDebug(1, "Number of objects found: " & foundObjects.Count)

    End Sub

    ''' <summary>
    ''' Get terms from a file.
    ''' </summary>
    ''' <remarks>
    ''' Read terms from a file.
    ''' Used in several bulk find and replace functions.
    ''' </remarks>
    Public Sub GetTermsFromFile(ByVal FromFileName As String, ByVal FindAndReplaceTerms As Dictionary(Of String, String))

        'Load each find term and its replacement from the file, one pair per line.
        If My.Computer.FileSystem.FileExists(FromFileName) Then

            ' The dictionary is passed by value, but as a reference type the caller sees every
            ' pair added to it.
            Logs.WriteLogDebug(1, "Reading find and replace terms from file: " & FromFileName)
            Try
                ' TextFieldParser splits each line on commas and honours quoted fields, so a term
                ' containing a comma must be quoted: "a,b",c gives the pair a,b and c.
                Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(FromFileName)
                    MyReader.TextFieldType = FieldType.Delimited
                    MyReader.Delimiters = New String() {","}
                    Dim currentRow As String()

                    'Loop over each row in the file 
                    While Not MyReader.EndOfData
                        Try
                            currentRow = MyReader.ReadFields()

                            ' Only rows with exactly two fields are used, the find term first and
                            ' its replacement second.
                            If currentRow.Count <> 2 Then
                                Logs.WriteLogDebug(1, "ERROR: Line does not contain a term and replacement: " & currentRow.ToString)
                            Else
                                Logs.WriteLogDebug(1, "Adding Find: " & currentRow(0) & "; Replace: " & currentRow(1))
                                ' A repeated find term makes Dictionary.Add throw
                                ' ArgumentException, which the MalformedLineException handler does
                                ' not catch; the outer handler logs it and the remaining lines are
                                ' not read.
                                FindAndReplaceTerms.Add(currentRow(0), currentRow(1))
                            End If
                        Catch ex As MalformedLineException
                            ' A malformed line, such as one with an unclosed quote, is logged and
                            ' reading goes on with the next line.
                            Logs.WriteLogDebug(1, "ERROR: Unexpected error when reading from file: " & FromFileName & vbNewLine & ex.Message)
                        End Try
                    End While
                End Using
            Catch ex As Exception
                Logs.WriteLogDebug(1, "ERROR: Unexpected error when reading from file: " & FromFileName & vbNewLine & ex.Message)
            End Try
        Else
            Logs.WriteLogDebug(1, "ERROR: Could not read from file: " & FromFileName)
        End If

    End Sub

    ''' <summary>
    ''' Add file object filename.
    ''' </summary>
    ''' <remarks>
    ''' Process file object web file by resolving relative to the file object web folder.
    ''' This would be easier for users if it could just figure it out.
    ''' All of the below code is repeated in several places
    ''' </remarks>
    Public Sub AddFileObjectFileName(ByVal ThisFileObject As Dto.File, ByVal OutputTab As String, ByVal filesUsedInAIT As Dictionary(Of String, String), ByVal LibraryFolder As String)
        Dim FileObjectDirectory As String
        Dim FileObjectFileName As String

        'Return the full path given an API file object data
        '--> If path path is not root it needs to be resolved
        'Get the "rawfile object location.
        Select Case OutputTab
            ' Only tabs whose source type is RelativePath are resolved; any other source type, or
            ' an unknown tab name, adds nothing.
            Case "Print"
                'Add used file names to and assoicate it with an object.
                If ThisFileObject.PrintSourceType = FilePrintSourceType.RelativePath Then
                    FileObjectDirectory = ThisFileObject.PrintDirectory
                    FileObjectFileName = ThisFileObject.PrintFileName
                Else
                    Exit Sub
                End If
            Case "Help"
                If ThisFileObject.HelpSourceType = FileHelpSourceType.RelativePath Then
                    FileObjectDirectory = ThisFileObject.HelpDirectory
                    FileObjectFileName = ThisFileObject.HelpFileName
                Else
                    Exit Sub
                End If
            Case "Web"
                If ThisFileObject.WebSourceType = FileWebSourceType.RelativePath Then
                    FileObjectDirectory = ThisFileObject.WebDirectory
                    FileObjectFileName = ThisFileObject.WebFileName
                Else
                    Exit Sub
                End If
            Case Else
                Exit Sub
        End Select

        Logs.WriteLogDebug(3, "File Object Directory: " & FileObjectDirectory)

        'Get the full file name. Note that it could contain a relative path in front of the file name.

        'Get the full path of the file.

        Dim ResolvedFileObjectFileName As String = ""
        Dim ResolvedFileObjectFolder As String = ""

        ' A blank file name leaves both results empty, so nothing is added below.
        If FileObjectFileName.Trim <> "" Then
            Dim fileObjectSubFolders As String = ""
            ' When the file name carries subfolders, the part up to and including the last
            ' backslash is joined to the directory before normalising. Example: library C:\Lib,
            ' directory Graphics and file icons\a.png give the folder C:\Lib\Graphics\icons\ and
            ' the file C:\Lib\Graphics\icons\a.png.
            If InStrRev(FileObjectFileName, "\") > 0 Then
                fileObjectSubFolders = Mid(FileObjectFileName, 1, InStrRev(FileObjectFileName, "\"))

                'fix for termination character, merge paths and get full path.
                If IO.Path.IsPathRooted(FileObjectDirectory) Then
                    ResolvedFileObjectFolder = Path.GetFullPath(IO.Path.Combine(FileObjectDirectory, fileObjectSubFolders))
                Else
                    ResolvedFileObjectFolder = Path.GetFullPath(IO.Path.Combine(LibraryFolder & "\" & FileObjectDirectory, fileObjectSubFolders))
                End If

                ResolvedFileObjectFileName = ResolvedFileObjectFolder & System.IO.Path.GetFileName(FileObjectFileName)
            Else
                ' Without subfolders, Path.Combine keeps a rooted directory as it is and otherwise
                ' puts it under the library folder, and GetFullPath resolves any .. parts.
                ' Example: C:\Lib with Graphics\..\Images and file a.png gives
                ' C:\Lib\Images\a.png.
                ResolvedFileObjectFolder = System.IO.Path.GetFullPath(IO.Path.Combine(LibraryFolder, FileObjectDirectory))
                ResolvedFileObjectFileName = System.IO.Path.GetFullPath(ResolvedFileObjectFolder & "\" & FileObjectFileName)
            End If
        End If

        'For each file object create the data
        ResolvedFileObjectFileName = ResolvedFileObjectFileName.ToLower

        Logs.WriteLogDebug(3, "ResolvedFileObjectFolder: " & ResolvedFileObjectFolder)
        Logs.WriteLogDebug(3, "ResolvedFileObjectFileName: " & ResolvedFileObjectFileName)

        ' Keys are lower-case full paths so the folder scan can match them whatever their case. A
        ' second object using the same path is appended to the value, giving for example 101; 202.
        If ResolvedFileObjectFileName <> "" Then
            If Not filesUsedInAIT.ContainsKey(ResolvedFileObjectFileName) Then
                filesUsedInAIT.Add(ResolvedFileObjectFileName, ThisFileObject.ObjectId) ' key will be file name, values will be file object id
            Else
                filesUsedInAIT.Item(ResolvedFileObjectFileName) = filesUsedInAIT.Item(ResolvedFileObjectFileName) & "; " & ThisFileObject.ObjectId
            End If
        End If

    End Sub

    ''' <summary>
    ''' Add external file name
    ''' </summary>
    ''' <remarks>
    ''' Add external file name
    ''' All of the below code is repeated in several places
    ''' </remarks>
    Public Sub AddExternalFileName(ByVal ThisFileObject As Dto.File, ByVal OutputTab As String, ByRef LibraryPath As String)
        Dim FileObjectDirectory As String
        Dim FileObjectFileName As String

        'Return the full path given an API file object data
        '--> If path path is not root it needs to be resolved
        'Get the "rawfile object location.
        Select Case OutputTab
            Case "Print"
                'Add used file names to and assoicate it with an object.
                If ThisFileObject.PrintSourceType = FilePrintSourceType.RelativePath Then
                    FileObjectDirectory = ThisFileObject.PrintDirectory
                    FileObjectFileName = ThisFileObject.PrintFileName
                Else
                    Exit Sub
                End If
            Case "Help"
                If ThisFileObject.HelpSourceType = FileHelpSourceType.RelativePath Then
                    FileObjectDirectory = ThisFileObject.HelpDirectory
                    FileObjectFileName = ThisFileObject.HelpFileName
                Else
                    Exit Sub
                End If
            Case "Web"
                If ThisFileObject.WebSourceType = FileWebSourceType.RelativePath Then
                    FileObjectDirectory = ThisFileObject.WebDirectory
                    FileObjectFileName = ThisFileObject.WebFileName
                Else
                    Exit Sub
                End If
            Case Else
                Exit Sub
        End Select

        Logs.WriteLogDebug(3, "File Object Directory: " & FileObjectDirectory)

        'Get the full file name
        'Get the full path of the file.
        Dim fullFilePath As String

        ' The path is built by plain concatenation: a rooted directory is used directly, and any
        ' other is placed under the library path. Example: C:\Lib, Graphics and a.png give
        ' C:\Lib\Graphics\a.png.
        If IO.Path.IsPathRooted(FileObjectDirectory) Then
            'absolute path
            fullFilePath = FileObjectDirectory & "\" & FileObjectFileName
        Else
            'relative path
            fullFilePath = LibraryPath & "\" & FileObjectDirectory & "\" & FileObjectFileName
        End If

        ' File.Exists returns False both for a missing file and for a path it cannot check, so
        ' both cases are reported as missing.
        Logs.WriteLogDebug(3, "Full File Name: " & fullFilePath)

        'Check if file exists: yes or no
        If IO.File.Exists(fullFilePath) = False Then
            'The file was not found. Save the file object name in the output list
            Logs.WriteLogDebug(3, "    NOT FOUND")
            'log database and file object info.
            'Save it to the file
            AppendCSV(ThisFileObject.ObjectId)
            ' The row records the object ID, the tab and the raw directory and file name from the
            ' object, not the resolved path. It relies on the report opened by the caller.
            AppendCSV(OutputTab)
            AppendCSV(FileObjectDirectory)
            AppendCSV(FileObjectFileName)


            WriteCSVFile()
        Else
            Logs.WriteLogDebug(3, "    FOUND")
        End If
    End Sub

    ''' <summary>
    ''' Bulk Replace
    ''' </summary>
    ''' <remarks>
    ''' Replace a list of objects with another object.
    ''' Very useful for replacing non-standard objects with standard objects.
    ''' </remarks>
    Private Sub BulkReplace(ByVal sender As Object, ByVal e As AuthoritEventArgs)
        ' to access the content to be processed, loop through e.SelectionIDList() which is a list of object IDs as integers

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()
            Dim hyperlinkService As Services.Hyperlink = appContext.GetServiceInstance(Of Services.Hyperlink)()

            ' Setup and show progress form
            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting Bulk Replace...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim Path As String = libraryService.GetInformation().Path
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & Path)
            'Check library path exists
            If Not Directory.Exists(Path) Then
                Logs.WriteLogDebug(1, "ERROR: Library Path does not exist: " & Path)
                MsgBox("ERROR: ERROR: Library Path does not exist: " & Path, MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Dim frmReplace As New frmReplace

            If frmReplace.ShowDialog() = DialogResult.OK Then
                'Loop over frmReplace.txtReplaceObjects

                Dim Lines As String() = frmReplace.txtReplaceObjects.Text.Split({Environment.NewLine}, StringSplitOptions.None)
                ' Lines are split on Environment.NewLine; blank and whitespace-only lines are
                ' skipped and do not count toward the limit.
                Dim ObjectCounter As Integer = 0
                For Each line As String In Lines

                    'skip blank lines.
                    If Not String.IsNullOrWhiteSpace(line) Then
                        ObjectCounter += 1

                        ' On a trial licence the second non-blank line stops the loop, so only the
                        ' first line is acted on.
                        If ObjectCounter >= 2 And ApplicationLicence.IsTrial Then
                            Logs.WriteLogDebug(1, "ERROR: Trial Limit of 2 objects exceeded. Finishing.")
                            Exit For

                        End If


                        Dim words As String()
                        ' A comma takes precedence as separator, and a tab is used otherwise.
                        ' Example: 101,202 and 101 tab 202 both give find 101 and replace 202,
                        ' while 1,2,3 has three parts and is skipped.
                        If line.Contains(",") Then
                            'use comma to separate
                            words = line.Split(",")
                        Else
                            'use tab to separate
                            words = line.Split(vbTab)
                        End If


                        If words.Count <> 2 Then
                            Logs.WriteLogDebug(1, "WARNING: Invalid line in input: " & line)
                        Else
                            Dim FindID As Integer
                            Dim ReplaceID As Integer


                            'Test first object ID.
                            Try
                                ' Convert.ToInt32 throws on non-numeric or out-of-range text, and
                                ' either ID failing skips the whole line.
                                FindID = Convert.ToInt32(words(0).Trim())
                            Catch ex As Exception
                                Logs.WriteLogDebug(1, "WARNING: Invalid Object ID: " & line)
                                Continue For
                            End Try

                            'Test second object ID.
                            Try
                                ReplaceID = Convert.ToInt32(words(1).Trim())
                            Catch ex As Exception
                                Logs.WriteLogDebug(1, "WARNING: Invalid Object ID: " & line)
                                Continue For
                            End Try

                            Logs.WriteLogDebug(1, "Finding object " & FindID & " and replacing with " & ReplaceID)

                            ' Both IDs must exist before anything is changed; otherwise the line
                            ' is logged and skipped.
                            If Not objectService.CheckExists(FindID) Then
                                Logs.WriteLogDebug(1, "WARNING: Object to replace does not exist in library: " & FindID)

                            ElseIf Not objectService.CheckExists(ReplaceID) Then
                                Logs.WriteLogDebug(1, "WARNING: Object to to use as the replacement does not exist in library: " & ReplaceID)

                            Else
                                Try

                                    'If the replacement would result in two targets with the same id in a hyperlink object exclude the hyperlink target associated with the object to be replaced

                                    'Get related.
                                    Dim objbRelatedHyperlinks As List(Of ObjectBrief)

                                    ' Hyperlinks that refer to the object being replaced are
                                    ' adjusted first, so that after Replace a hyperlink does not
                                    ' list the replacement object twice.
                                    objbRelatedHyperlinks = objectService.GetRelated(FindID, ObjectRelationship.ReferencesThisObject)

                                    For Each objb As ObjectBrief In objbRelatedHyperlinks

                                        If objb.ObjectType = Dto.ObjectType.Hyperlink Then
                                            Logs.WriteLogDebug(3, objb.ObjectType & " - " & objb.Description & " (" & objb.ObjectId & ")")
                                            Dim LinkObject As Hyperlink = hyperlinkService.Get(objb.ObjectId)

                                            Dim ReplacingObjectIDAlreadyInHyperlink As Boolean = False

                                            ' Checks whether the hyperlink already targets the
                                            ' replacement object.
                                            For Each ID As Integer In LinkObject.TopicTargets
                                                If ID = ReplaceID Then
                                                    ReplacingObjectIDAlreadyInHyperlink = True
                                                End If
                                            Next
                                            Logs.WriteLogDebug(3, "Object being replaced with is already in the link object: " & ReplacingObjectIDAlreadyInHyperlink)
                                            If ReplacingObjectIDAlreadyInHyperlink Then
                                                'Need to delete.
                                                For Each ID As Integer In LinkObject.TopicTargets
                                                    If ID = FindID Then
                                                        Logs.WriteLogDebug(3, "Removing find object from hyperlink")
                                                        ' The find ID is removed and the loop is left at
                                                        ' once, so the collection is not enumerated again
                                                        ' after it has changed.
                                                        LinkObject.TopicTargets.Remove(FindID)
                                                        Exit For
                                                    End If
                                                Next
                                            End If

                                            ' Every referring hyperlink is saved, whether or not
                                            ' its targets changed.
                                            hyperlinkService.Update(LinkObject)
                                        End If

                                    Next

                                    ' Replace runs only after the hyperlink pass. A failure
                                    ' anywhere for the pair is logged with its stack trace, and
                                    ' the next line is processed.
                                    objectService.Replace(FindID, ReplaceID)
                                Catch ex As Exception
                                    Logs.WriteLogDebug(1, "ERROR: Could not replace object " & FindID & " with " & ReplaceID)
                                    Logs.WriteLogDebug(1, ex.Message)
                                    Logs.WriteLogDebug(1, ex.StackTrace)
                                End Try
                                AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                            End If
                        End If
                    End If

                Next

                ProgressForm.Refresh()

                ' Show progress
                ShowFinishDialog("Bulk Replace has finished.")
                ProgressForm.btnClose.Enabled = True

            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: In BulkReplace: " & ex.Message)
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally

            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub

    ''' <summary>
    ''' Bulk Delete
    ''' </summary>
    ''' <remarks>
    ''' Bulk delete objects in the library
    ''' </remarks>
    Private Sub BulkDelete(ByVal sender As Object, ByVal e As AuthoritEventArgs)
        ' to access the content to be processed, loop through e.SelectionIDList() which is a list of object IDs as integers

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()

            ' Setup and show progress form
            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting Bulk Delete...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim Path As String = libraryService.GetInformation().Path
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & Path)
            'Check library path exists
            If Not Directory.Exists(Path) Then
                Logs.WriteLogDebug(1, "ERROR: Library Path does not exist: " & Path)
                MsgBox("ERROR: ERROR: Library Path does not exist: " & Path, MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If


            ' Used only for variant objects, whose variant association is removed before they are
            ' deleted.
            Dim VariableService As Services.Variable = appContext.GetServiceInstance(Of Services.Variable)()

            Dim frmBulkDelete As New frmBulkDelete

            If frmBulkDelete.ShowDialog() = DialogResult.OK Then
                'Loop over frmBulkDelete.txtReplaceObjects

                Dim Lines As String() = frmBulkDelete.txtReplaceObjects.Text.Split({Environment.NewLine}, StringSplitOptions.None)
                ' Same line rules as Bulk Replace: split on Environment.NewLine, with blank lines
                ' skipped and not counted.
                Dim ObjectCounter As Integer = 0
                For Each line As String In Lines
                    'skip blank lines.
                    If Not String.IsNullOrWhiteSpace(line) Then
                        ObjectCounter += 1

                        ' On a trial licence only the first non-blank line is acted on.
                        If ObjectCounter >= 2 And ApplicationLicence.IsTrial Then
                            Logs.WriteLogDebug(1, "ERROR: Trial Limit of 2 objects exceeded. Finishing.")
                            Exit For

                        End If

                        Dim DeleteID As Integer


                        'Test object ID.
                        Try
                            ' Convert.ToInt64 accepts any Long, but assigning it to the Integer
                            ' DeleteID throws for values outside Integer range. Because that
                            ' happens inside this Try, such values are logged as invalid too.
                            DeleteID = Convert.ToInt64(line.Trim())
                        Catch ex As Exception
                            Logs.WriteLogDebug(1, "WARNING: Invalid Object ID: " & line)
                            Continue For
                        End Try

                        Logs.WriteLogDebug(1, "Deleting object: " & DeleteID)

                        ' An ID that does not exist is logged and skipped.
                        If Not objectService.CheckExists(DeleteID) Then
                            Logs.WriteLogDebug(1, "Object does not exist: " & DeleteID)
                        Else
                            Dim ThisObject As ObjectBrief = objectService.GetObjectBrief(DeleteID)
                            Try

                                ' A variant has its association removed first. If that or the
                                ' delete fails, the error is logged and the next line is
                                ' processed.
                                If ThisObject.VariantParentId > 0 Then
                                    VariableService.RemoveVariantAssociation(ThisObject.ObjectId)
                                End If


                                objectService.Delete(ThisObject.ObjectId)

                            Catch ex As Exception
                                Logs.WriteLogDebug(1, "ERROR: Could not delete object: " & DeleteID)
                                Logs.WriteLogDebug(1, ex.Message)
                            End Try
                            AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                        End If


                    End If
                Next

                ProgressForm.Refresh()

                ' Show progress
                ShowFinishDialog("Bulk delete has finished.")
                ProgressForm.btnClose.Enabled = True

            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: In BulkDelete: " & ex.Message)
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally

            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub

    ''' <summary>
    ''' Bulk Add Objects To Book
    ''' </summary>
    ''' <remarks>
    ''' Bulk add objects to a book.
    ''' </remarks>
    Private Sub BulkAddObjectsToBook(ByVal sender As Object, ByVal e As AuthoritEventArgs)
        ' to access the content to be processed, loop through e.SelectionIDList() which is a list of object IDs as integers

        ' Load Author-it data

        Dim strLibraryAlias As String = LIBRARY_ALIAS
        Dim appConfig As New Configuration.LibraryConfigurationList(CreateLibraryConfig(strLibraryAlias, e))
        Dim appContext As New AuthorIT.API.ApplicationContext(appConfig)
        _GLOBAL_AutenticationService = appContext.GetServiceInstance(Of Services.Authentication)()

        Try

            If My.Settings.DebugLevel <> "" Then
                Logs.DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' this will log into Author-it using the current user's credentials
            Dim authResponse As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)
            If authResponse.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & authResponse.ToString, MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' this obejct will handle periodic re-authentication
            Dim AuthoritAuthentication As New AuthoritAuthentication()

            Dim libraryService As Services.Library = appContext.GetServiceInstance(Of Services.Library)()
            Dim objectService As Services.ObjectCommon = appContext.GetServiceInstance(Of Services.ObjectCommon)()

            ' Setup and show progress form
            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            If Not SetLogFile("aitextrapi_maintenance.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If
            ProgressForm.Show()

            'Check allowed to run plug-in in this library
            If Not LogPluginInformation() Then
                MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Logs.WriteLogDebug(1, "Starting Bulk Add Objects To Book...")

            'Check licence
            ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(appContext))
            If Not CheckLicence(appContext, ApplicationLicence) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid Licence")
                MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            ' Get library path
            Dim Path As String = libraryService.GetInformation().Path
            Logs.WriteLogDebug(1, "Library Name: " & libraryService.GetInformation().Name)
            Logs.WriteLogDebug(1, "Library Path: " & Path)
            'Check library path exists
            If Not Directory.Exists(Path) Then
                Logs.WriteLogDebug(1, "ERROR: Library Path does not exist: " & Path)
                MsgBox("ERROR: ERROR: Library Path does not exist: " & Path, MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            Dim bookService As Services.Book = appContext.GetServiceInstance(Of Services.Book)()
            'Get the description of the selected book.

            'Check only one object is selected.
            Dim IDs = e.SelectedObjectIDs
            ' The context menu already limits the selection to one book, but the count and type
            ' are checked again here.
            If IDs.Count <> 1 Then
                Logs.WriteLogDebug(1, "ERROR: Only obe object must be selected." & Path)
                MsgBox("ERROR: Only obe object must be selected.", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If

            'Get the object ID out of the 
            Dim BookID As Integer = IDs.First
            Logs.WriteLogDebug(1, "Selected Object: " & BookID)
            Dim ObjectBrief = objectService.GetObjectBrief(BookID)

            'Make sure the selected object is a book.
            If ObjectBrief.ObjectType <> Dto.ObjectType.Book Then
                Logs.WriteLogDebug(1, "ERROR: Selected object must be a book." & Path)
                MsgBox("ERROR: Selected object must be a book.", MsgBoxStyle.Exclamation, APP_NAME)
                ProgressForm.btnClose.Enabled = True
                Exit Sub
            End If
            ' The book is loaded once. Every entry is added to this in-memory copy, which a single
            ' Update saves after the loop.
            Dim Book = bookService.Get(BookID)

            ' Reuses the Bulk Delete form with a new title, intro text and confirmation message;
            ' its text box holds the object IDs to add.
            Dim frmBulkDelete As New frmBulkDelete
            frmBulkDelete.Text = "Bulk Add Objects To Book"
            With frmBulkDelete
                .txtIntroText.Text = "List of objects to add to book. Put one object code per line."
                .ConfirmMessage = "Are you sure you want to add all of these objects to the book?"
            End With

            If frmBulkDelete.ShowDialog() = DialogResult.OK Then
                'Loop over frmBulkDelete.txtReplaceObjects

                Dim Lines As String() = frmBulkDelete.txtReplaceObjects.Text.Split({Environment.NewLine}, StringSplitOptions.None)
                Dim ObjectCounter As Integer = 0
                For Each line As String In Lines
                    'skip blank lines.
                    If Not String.IsNullOrWhiteSpace(line) Then
                        ObjectCounter += 1

                        ' On a trial licence only the first non-blank line is added.
                        If ObjectCounter >= 2 And ApplicationLicence.IsTrial Then
                            Logs.WriteLogDebug(1, "ERROR: Trial Limit of 2 objects exceeded. Finishing.")
                            Exit For

                        End If

                        Dim ObjectToAdd As Integer


                        'Test object ID.
                        Try
                            ' The same narrowing as in BulkDelete: an ID outside Integer range
                            ' fails inside this Try and is logged as invalid.
                            ObjectToAdd = Convert.ToInt64(line.Trim())
                        Catch ex As Exception
                            Logs.WriteLogDebug(1, "WARNING: Invalid Object ID: " & line)
                            Continue For
                        End Try

                        Logs.WriteLogDebug(1, "Adding object: " & ObjectToAdd)

                        ' Only existence is checked here, and an ID listed twice is added twice.
                        If Not objectService.CheckExists(ObjectToAdd) Then
                            Logs.WriteLogDebug(1, "Object does not exist: " & ObjectToAdd)
                        Else
                            Try


                                ' Each new entry carries only the object ID and is added to the
                                ' table of contents in the order the lines appear.
                                Dim TocEntry As New BookTocEntry
                                TocEntry.ObjectId = ObjectToAdd
                                Book.TableOfContents.Add(TocEntry)


                            Catch ex As Exception
                                Logs.WriteLogDebug(1, "ERROR: Could not add object: " & ObjectToAdd)
                                Logs.WriteLogDebug(1, ex.Message)
                            End Try
                            AuthoritAuthentication.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                        End If

                    End If
                Next
                ' The book is saved even when no line added an entry. A failed save is logged and
                ' the finish dialog is still shown.
                Try
                    Logs.WriteLogDebug(1, "Saving book object...")
                    bookService.Update(Book)

                Catch ex As Exception
                    Logs.WriteLogDebug(1, "ERROR: Could not save book.")
                    Logs.WriteLogDebug(1, ex.Message)
                End Try

                ProgressForm.Refresh()
                ' Show progress
                ShowFinishDialog("Bulk add objects to book has finished.")
                ProgressForm.btnClose.Enabled = True

            Else
                ProgressForm.btnClose.Enabled = True
            End If

        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: In BulkDelete: " & ex.Message)
            Dim message As String = "Plugin error: " & ex.Message
            MsgBox(message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally

            _GLOBAL_AutenticationService.Logout()
            ' *****this line MUST remain as the last line of code in the function**
        End Try

    End Sub


End Class
