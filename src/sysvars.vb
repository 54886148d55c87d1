Imports System
Module sysvars

    Public APP_ID = "425330C2-2314-424A-9F16-CA95D0653EB7" ' This must be unique - Change it when you cut a copy of this project
    Public PLUGIN_VERSION = "2.9.0.0" ' The version displayed to the user
    Public APP_NAME = "Author-it Extras Plug-in - Maintenance" ' The user presented name of the plug-in
    Public APP_SHORT_NAME = "aitextrapi_maintenance" ' short name without invalid characters - used for mutexes
    Public COPYRIGHT_MESSAGE = "" ' Copyright message may be included in custom message box 

    ''' <summary>
    ''' Restores every saved option to its default and persists it; the identity values above are
    ''' not touched.
    ''' </summary>
    Public Sub ClearPluginSettingsThisPlugin()
        ' This is a TEMPLATE sub that should be the models for all plug-in settings std reset procedures

        With My.Settings

            ' -------------------------------------------------------------------------
            ' this sub is called when the plug-in's Reset to DEFAULT WKFLOW/SETTINGS button is clicked - put the PLUGINS defaults here
            ' -------------------------------------------------------------------------

            ' Create Source files
            .DefSaveToFile = ""
            ' The only path setting with a non-blank default, so a reset still names a graphics
            ' subfolder.
            .DefGraphicsSubFolder = "Graphics"

            'Sync Contents
            .DefSyncFrom = ""
            .DefSyncToDesc = False
            .DefSyncToPrint = False
            .DefSyncToHelp = False
            .DefSyncToWeb = False

            ' Process Text
            .DefUseRegEx = False
            .DefRegExFind = ""
            .DefRegExRepalce = ""
            .DefRegExTestInput = ""

            ' Prefix/suffix
            .DefPrefixText = ""
            .DefSuffixText = ""
            .DefRemoveURLs = False

            ' Release State
            .DefChangeToReleaseStateIndex = "" 'whichever item is ordered/results in index 0, 1, 2 etc

            ' Hyperlink Processing
            .DefProcessHyperlinkObjects = ""    '(Should be blank and Illegal values should be managed)
            .DefProcessObjectFromFile = ""

            ' Find and Replace
            .DefExactMatch = True
            .DefFindAndReplaceFromFile = False
            .DefFindAndReplaceFromFileName = ""

            ' insert/replace text into topics
            .DefProcessTopicsContentToInsertText = True
            .DefProcessToipcsPositionToInsert = ""      ' the order of the combobox list does NOT have to be sequential integers (they are just a list)
            .DefProcessTopicsObjects = ""               ' this a comma-sep'd list of object names (shortname) 
            .DefProcessToipcsFindText = ""
            .DefProcessToipcsContentToInsertText = ""
            .DefProcessToipcsContentToInsertEmbed = ""  ' which is embedded in Content to Insert file
            ' Reset to numeric zero rather than the blank string used by its neighbours.
            .DefProcessToipcsUseParaStyle = 0
            .DefProcessTopicsExactMatch = False
            .DefProcessTopicsMatchCase = False

            ' Only after Save do the reset values persist; the assignments above change just the
            ' in-memory settings.
            .Save()

        End With

    End Sub

End Module
