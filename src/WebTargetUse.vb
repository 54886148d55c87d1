''' <summary>
''' One web target of a hyperlink, as Bulk Update Hyperlinks loads it.
''' </summary>
Public Class WebTargetUse

    Public URL As String
    ''' <summary>Index of the target in the hyperlink's WebTargets.</summary>
    Public URLPosition As Integer
    Public Description As String
    Public HyperlinkObject As AuthorIT.API.Dto.Hyperlink

End Class
