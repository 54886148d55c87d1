Module CommonSysVars

    ''' <summary>
    ''' The alias every command logs in with; CreateLibraryConfig gives it the library the host has open.
    ''' </summary>
    Public Const LIBRARY_ALIAS As String = "CurrentLibrary"

End Module
