' Stand-in for the host application's library: one XML file, read when a context opens and written
' back after every change. The README describes its shape.
Imports System.IO
Imports AuthorIT.API.Dto

Namespace AuthorIT.API.Store

    Public Class User
        <XmlAttribute> Public Property Name As String
        <XmlAttribute> Public Property Password As String
    End Class

    Public Class Folder
        <XmlAttribute> Public Property Id As Integer
        <XmlAttribute> Public Property Name As String
    End Class

    <XmlRoot("Library")>
    Public Class Library
        <XmlAttribute> Public Property Name As String = ""
        Public Property Users As New List(Of User)
        Public Property Folders As New List(Of Folder)
        Public Property ReleaseStates As New List(Of ReleaseState)
        <XmlArrayItem(GetType(Topic)), XmlArrayItem(GetType(Book)), XmlArrayItem(GetType(Hyperlink)),
         XmlArrayItem(GetType(Dto.File)), XmlArrayItem(GetType(Style)), XmlArrayItem(GetType(Variable))>
        Public Property Objects As New List(Of ObjectBrief)

        ''' <summary>The library file this was read from.</summary>
        <XmlIgnore> Public Property FileName As String

        Public Shared Function Load(ByVal FileName As String) As Library
            Using reader As New StreamReader(FileName)
                Dim result = CType(New XmlSerializer(GetType(Library)).Deserialize(reader), Library)
                result.FileName = FileName
                Return result
            End Using
        End Function

        Public Sub Save()
            Using writer As New StreamWriter(FileName)
                Call New XmlSerializer(GetType(Library)).Serialize(writer, Me)
            End Using
        End Sub

        Public Function Find(ByVal ObjectId As Integer) As ObjectBrief
            Dim found = Objects.FirstOrDefault(Function(o) o.ObjectId = ObjectId)
            If found Is Nothing Then Throw New ArgumentException("Object does not exist: " & ObjectId)
            Return found
        End Function

        ''' <summary>A copy, so that only the services' update calls change the library.</summary>
        Public Shared Function Copy(Of T)(ByVal Item As T) As T
            Dim serializer As New XmlSerializer(Item.GetType())
            Using buffer As New MemoryStream
                serializer.Serialize(buffer, Item)
                buffer.Position = 0
                Return CType(serializer.Deserialize(buffer), T)
            End Using
        End Function

        ''' <summary>Stores a copy of the object in place of the one with the same id.</summary>
        Public Sub Put(ByVal Item As ObjectBrief)
            Objects(Objects.IndexOf(Find(Item.ObjectId))) = Copy(Item)
            Save()
        End Sub

        Public Shared Function Brief(ByVal Item As ObjectBrief) As ObjectBrief
            Return New ObjectBrief With {.ObjectId = Item.ObjectId, .ObjectType = Item.ObjectType, .Description = Item.Description,
                .ObjectCode = Item.ObjectCode, .VariantParentId = Item.VariantParentId, .IsTemplate = Item.IsTemplate,
                .FolderId = Item.FolderId, .IsDeleted = Item.IsDeleted, .ReleaseStateId = Item.ReleaseStateId}
        End Function

        ''' <summary>
        ''' True when Item refers to ObjectId: a book's table of contents, a hyperlink's topic targets,
        ''' any element of a topic's text with that id, a variable's value object or style.
        ''' </summary>
        Public Shared Function References(ByVal Item As ObjectBrief, ByVal ObjectId As Integer) As Boolean
            Select Case True
                Case TypeOf Item Is Book
                    Return CType(Item, Book).TableOfContents.Any(Function(entry) entry.ObjectId = ObjectId)
                Case TypeOf Item Is Hyperlink
                    Return CType(Item, Hyperlink).TopicTargets.Contains(ObjectId)
                Case TypeOf Item Is Topic
                    Return TextElements(CType(Item, Topic), ObjectId).Any()
                Case TypeOf Item Is Variable
                    Dim var = CType(Item, Variable)
                    Return var.ValueObjectId = ObjectId Or var.StyleId = ObjectId
            End Select
            Return False
        End Function

        ''' <summary>Points every reference that Item holds to FindId at ReplaceId.</summary>
        Public Shared Sub Repoint(ByVal Item As ObjectBrief, ByVal FindId As Integer, ByVal ReplaceId As Integer)
            If TypeOf Item Is Book Then
                For Each entry In CType(Item, Book).TableOfContents.Where(Function(x) x.ObjectId = FindId)
                    entry.ObjectId = ReplaceId
                Next
            ElseIf TypeOf Item Is Hyperlink Then
                Dim targets = CType(Item, Hyperlink).TopicTargets
                For i = 0 To targets.Count - 1
                    If targets(i) = FindId Then targets(i) = ReplaceId
                Next
            ElseIf TypeOf Item Is Topic Then
                For Each element In TextElements(CType(Item, Topic), FindId).ToList()
                    element.SetAttribute("id", CStr(ReplaceId))
                Next
            ElseIf TypeOf Item Is Variable Then
                Dim var = CType(Item, Variable)
                If var.ValueObjectId = FindId Then var.ValueObjectId = ReplaceId
                If var.StyleId = FindId Then var.StyleId = ReplaceId
            End If
        End Sub

        Private Shared Function TextElements(ByVal Item As Topic, ByVal ObjectId As Integer) As IEnumerable(Of Xml.XmlElement)
            If Item.Text Is Nothing Then Return Enumerable.Empty(Of Xml.XmlElement)()
            Return Item.Text.SelectNodes("descendant::*[@id='" & ObjectId & "']").Cast(Of Xml.XmlElement)()
        End Function

    End Class

End Namespace
