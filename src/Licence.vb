Imports PluginLicensing

''' <summary>
''' The plug-in's licence. With no key every run is a trial; a key is verified by the licence service.
''' </summary>
Public Class Licence

    Public ReadOnly IsTrial As Boolean
    Public ReadOnly IsValid As Boolean

    Public Sub New(ByVal Key As String, ByVal LicenceFolder As String)
        IsTrial = String.IsNullOrWhiteSpace(Key)
        If Not IsTrial Then
            IsValid = New LicenceService().Verify(Key, LicenceFolder)
        End If
    End Sub

End Class
