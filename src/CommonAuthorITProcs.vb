Imports AuthorIT.API
Imports AuthorIT.Extensibility

Module CommonAuthorITProcs

    ''' <summary>
    ''' A configuration for the library that the host has open.
    ''' </summary>
    Public Function CreateLibraryConfig(ByVal LibraryAlias As String, ByVal e As AuthoritEventArgs) As Configuration.LibraryConfiguration
        Return New Configuration.LibraryConfiguration With {.Alias = LibraryAlias, .LibraryFile = e.LibraryFile}
    End Function

    ''' <summary>
    ''' The licence belongs to the library, so it is looked for in the library's folder.
    ''' </summary>
    Public Function GetLicenceFolder(ByVal appContext As ApplicationContext) As String
        Return appContext.GetServiceInstance(Of Services.Library)().GetInformation().Path
    End Function

    ''' <summary>
    ''' A trial may run, limited by TRIAL_LIMIT; a key must have been verified.
    ''' </summary>
    Public Function CheckLicence(ByVal appContext As ApplicationContext, ByVal ApplicationLicence As Licence) As Boolean
        Return ApplicationLicence.IsTrial Or ApplicationLicence.IsValid
    End Function

End Module
