' Stand-in for the plug-in maker's licence service, which can't be had here. It always refuses:
' with no key the plug-in runs as a trial, and no key can pass.
Namespace PluginLicensing

    Public Class LicenceService
        Public Function Verify(ByVal Key As String, ByVal LicenceFolder As String) As Boolean
            Return False
        End Function
    End Class

End Namespace
