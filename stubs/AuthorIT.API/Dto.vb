' Stand-in for the host application's API: the data objects that the plug-in reads and writes.
' Only the members that the plug-in calls, plus what the library file needs to hold them.
Namespace AuthorIT.API.Dto

    Public Enum ObjectType
        Topic
        Book
        Hyperlink
        File
        Style
        Variable
    End Enum

    Public Enum LoginResult
        Success
        InvalidCredentials
    End Enum

    Public Enum ObjectRelationship
        ReferencesThisObject
    End Enum

    Public Enum ObjectSearchField
        ObjectType
        IsDeleted
        Folder
        Description
    End Enum

    Public Enum ObjectListSort
        ObjectId
        Description
    End Enum

    Public Enum SortDirection
        Ascending
    End Enum

    Public Enum FilePrintSourceType
        Embedded
        RelativePath
    End Enum

    Public Enum FileHelpSourceType
        Embedded
        RelativePath
    End Enum

    Public Enum FileWebSourceType
        Embedded
        RelativePath
    End Enum

    Public Enum VariableType
        Text
        Objects
        ListOfValues
    End Enum

    Public Enum StyleType
        Para
        [Char]
    End Enum

    ''' <summary>
    ''' What every library object has. The typed objects below extend it, so the library file keeps
    ''' one list of objects.
    ''' </summary>
    Public Class ObjectBrief
        <XmlAttribute> Public Property ObjectId As Integer
        <XmlIgnore> Public Property ObjectType As ObjectType
        <XmlAttribute> Public Property Description As String = ""
        <XmlAttribute> Public Property ObjectCode As String = ""
        <XmlAttribute> Public Property VariantParentId As Integer
        <XmlAttribute> Public Property IsTemplate As Boolean
        <XmlAttribute> Public Property FolderId As Integer
        <XmlAttribute> Public Property IsDeleted As Boolean
        <XmlAttribute> Public Property ReleaseStateId As Integer
    End Class

    Public Class Topic
        Inherits ObjectBrief
        Public Sub New()
            ObjectType = ObjectType.Topic
        End Sub
        <XmlAttribute> Public Property PrintHeading As String = ""
        <XmlAttribute> Public Property HelpHeading As String = ""
        <XmlAttribute> Public Property WebHeading As String = ""
        ''' <summary>The topic text, a Text element of p, cs and tref elements.</summary>
        <XmlAnyElement("Text")> Public Property Text As Xml.XmlElement
    End Class

    Public Class BookTocEntry
        <XmlAttribute> Public Property ObjectId As Integer
    End Class

    Public Class Book
        Inherits ObjectBrief
        Public Sub New()
            ObjectType = ObjectType.Book
        End Sub
        <XmlAttribute> Public Property PrintTitle As String = ""
        <XmlAttribute> Public Property HelpTitle As String = ""
        <XmlAttribute> Public Property WebTitle As String = ""
        <XmlArrayItem("Entry")> Public Property TableOfContents As New List(Of BookTocEntry)
    End Class

    Public Class HyperlinkWebTarget
        <XmlAttribute> Public Property Description As String = ""
        <XmlAttribute> Public Property Url As String = ""
    End Class

    Public Class Hyperlink
        Inherits ObjectBrief
        Public Sub New()
            ObjectType = ObjectType.Hyperlink
        End Sub
        <XmlArrayItem("WebTarget")> Public Property WebTargets As New List(Of HyperlinkWebTarget)
        <XmlArrayItem("TopicId")> Public Property TopicTargets As New List(Of Integer)
    End Class

    Public Class File
        Inherits ObjectBrief
        Public Sub New()
            ObjectType = ObjectType.File
        End Sub
        <XmlAttribute> Public Property PrintSourceType As FilePrintSourceType
        <XmlAttribute> Public Property PrintDirectory As String = ""
        <XmlAttribute> Public Property PrintFileName As String = ""
        <XmlAttribute> Public Property HelpSourceType As FileHelpSourceType
        <XmlAttribute> Public Property HelpDirectory As String = ""
        <XmlAttribute> Public Property HelpFileName As String = ""
        <XmlAttribute> Public Property WebSourceType As FileWebSourceType
        <XmlAttribute> Public Property WebDirectory As String = ""
        <XmlAttribute> Public Property WebFileName As String = ""
    End Class

    ''' <summary>A paragraph or character style object; topic text names it by its id.</summary>
    Public Class Style
        Inherits ObjectBrief
        Public Sub New()
            ObjectType = ObjectType.Style
        End Sub
        <XmlAttribute> Public Property StyleType As StyleType
    End Class

    Public Class Variable
        Inherits ObjectBrief
        Public Sub New()
            ObjectType = ObjectType.Variable
        End Sub
        <XmlAttribute> Public Property Name As String = ""
        <XmlAttribute> Public Property IsVariantCriteria As Boolean
        <XmlAttribute> Public Property VariableType As VariableType
        <XmlAttribute> Public Property Value As String = ""
        <XmlAttribute> Public Property ValueObjectId As Integer
        <XmlAttribute> Public Property StyleId As Integer
        <XmlAttribute> Public Property IsHidden As Boolean
        <XmlAttribute> Public Property IsPublishPrompt As Boolean
        <XmlAttribute> Public Property Priority As Integer
        <XmlAttribute> Public Property IsMultiSelect As Boolean
        <XmlArrayItem("Value")> Public Property ListOfValues As New List(Of String)
    End Class

    Public Class VariableAssignment
    End Class

    Public Class ReleaseState
        <XmlAttribute> Public Property ReleaseStateId As Integer
        <XmlAttribute> Public Property Name As String = ""
    End Class

    Public Class StyleInfoItem
        Public Property Id As Integer
        Public Property Description As String
    End Class

    Public Class LibraryInformation
        Public Property Name As String
        Public Property Path As String
    End Class

    Public Class LoginResponse
        Public Property Result As LoginResult
        Public Property Message As String

        Public Overrides Function ToString() As String
            Return Result.ToString() & ": " & Message
        End Function
    End Class

    Public Class ObjectSearchCriteria
        Public Property Field As ObjectSearchField
        Public Property Value As Object
    End Class

End Namespace
