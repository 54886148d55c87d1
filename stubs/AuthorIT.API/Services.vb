' Stand-in for the host application's API: the context, its configuration and the services, each
' working on the library file that the configuration names. Only the members the plug-in calls.
Imports AuthorIT.API.Dto
Imports AuthorIT.API.Store

Namespace AuthorIT.API.Configuration

    Public Class LibraryConfiguration
        Public Property [Alias] As String
        ''' <summary>The library file.</summary>
        Public Property LibraryFile As String
    End Class

    Public Class LibraryConfigurationList
        Inherits List(Of LibraryConfiguration)
        Public Sub New(ByVal Configuration As LibraryConfiguration)
            Add(Configuration)
        End Sub
    End Class

End Namespace

Namespace AuthorIT.API

    Public Class ApplicationContext
        Private ReadOnly _library As Library

        Public Sub New(ByVal Configurations As Configuration.LibraryConfigurationList)
            _library = Library.Load(Configurations.First().LibraryFile)
        End Sub

        Public Function GetServiceInstance(Of T As {Services.Service, New})() As T
            Return New T With {.Library = _library}
        End Function
    End Class

End Namespace

Namespace AuthorIT.API.Services

    ''' <summary>What every service shares: the open library.</summary>
    Public MustInherit Class Service
        Friend Property Library As Store.Library
    End Class

    ''' <summary>Gets a copy of one kind of object; only the update calls change the library.</summary>
    Public MustInherit Class ObjectService(Of T As ObjectBrief)
        Inherits Service

        Public Function [Get](ByVal ObjectId As Integer) As T
            Return Store.Library.Copy(CType(Library.Find(ObjectId), T))
        End Function
    End Class

    ''' <summary>A plain stand-in of the sign-in service: the users are listed in the library file.</summary>
    Public Class Authentication
        Inherits Service
        Private _alias, _username, _password As String

        Public Function Login(ByVal LibraryAlias As String, ByVal Username As String, ByVal Password As String) As LoginResponse
            _alias = LibraryAlias : _username = Username : _password = Password
            If Library.Users.Any(Function(u) u.Name = Username And u.Password = Password) Then
                Return New LoginResponse With {.Result = LoginResult.Success, .Message = "Logged in as " & Username}
            End If
            Return New LoginResponse With {.Result = LoginResult.InvalidCredentials, .Message = "Unknown user or wrong password for " & Username}
        End Function

        ''' <summary>Renews the session with the last login's credentials.</summary>
        Public Function ReAuthenticate() As LoginResponse
            Return Login(_alias, _username, _password)
        End Function

        Public Sub Logout()
        End Sub
    End Class

    Public Class Library
        Inherits Service
        Public Function GetInformation() As LibraryInformation
            Return New LibraryInformation With {.Name = MyBase.Library.Name,
                .Path = IO.Path.GetDirectoryName(IO.Path.GetFullPath(MyBase.Library.FileName))}
        End Function
    End Class

    Public Class ObjectCommon
        Inherits Service

        Public Function GetObjectBrief(ByVal ObjectId As Integer) As ObjectBrief
            Return Store.Library.Brief(Library.Find(ObjectId))
        End Function

        Public Function CheckExists(ByVal ObjectId As Integer) As Boolean
            Return Library.Objects.Any(Function(o) o.ObjectId = ObjectId)
        End Function

        Public Function GetRelated(ByVal ObjectId As Integer, ByVal Relationship As ObjectRelationship) As List(Of ObjectBrief)
            Return Library.Objects.Where(Function(o) Store.Library.References(o, ObjectId)).Select(AddressOf Store.Library.Brief).ToList()
        End Function

        Public Function Search(ByVal Criteria As List(Of ObjectSearchCriteria), ByVal Sort As ObjectListSort, ByVal Direction As SortDirection) As List(Of ObjectBrief)
            Dim found = Library.Objects.Where(Function(o) Criteria.All(Function(c) Matches(o, c)))
            If Sort = ObjectListSort.Description Then
                found = found.OrderBy(Function(o) o.Description, StringComparer.OrdinalIgnoreCase)
            Else
                found = found.OrderBy(Function(o) o.ObjectId)
            End If
            Return found.Select(AddressOf Store.Library.Brief).ToList()
        End Function

        Private Shared Function Matches(ByVal Item As ObjectBrief, ByVal Criterion As ObjectSearchCriteria) As Boolean
            Select Case Criterion.Field
                Case ObjectSearchField.ObjectType
                    Return Item.ObjectType = CInt(Criterion.Value)
                Case ObjectSearchField.IsDeleted
                    Return Item.IsDeleted = CBool(Criterion.Value)
                Case ObjectSearchField.Folder
                    Return Item.FolderId = CInt(Criterion.Value)
                Case Else
                    Return Item.Description.IndexOf(CStr(Criterion.Value), StringComparison.OrdinalIgnoreCase) >= 0
            End Select
        End Function

        Public Sub ChangeReleaseState(ByVal ObjectId As Integer, ByVal ReleaseStateId As Integer)
            Library.Find(ObjectId).ReleaseStateId = ReleaseStateId
            Library.Save()
        End Sub

        ''' <summary>Every reference to FindId now points at ReplaceId.</summary>
        Public Sub Replace(ByVal FindId As Integer, ByVal ReplaceId As Integer)
            Library.Find(ReplaceId)
            For Each item In Library.Objects
                Store.Library.Repoint(item, FindId, ReplaceId)
            Next
            Library.Save()
        End Sub

        Public Sub Delete(ByVal ObjectId As Integer)
            Library.Objects.Remove(Library.Find(ObjectId))
            Library.Save()
        End Sub
    End Class

    Public Class Topic
        Inherits ObjectService(Of Dto.Topic)

        Public Sub Update(ByVal Item As Dto.Topic)
            Library.Put(Item)
        End Sub

        Public Function GetTopicTextXml(ByVal ObjectId As Integer) As String
            Dim text = CType(Library.Find(ObjectId), Dto.Topic).Text
            Return If(text Is Nothing, "<Text />", text.OuterXml)
        End Function

        Public Sub SaveTopicTextFromXml(ByVal ObjectId As Integer, ByVal TextXml As String)
            Dim document As New Xml.XmlDocument
            document.LoadXml(TextXml)
            CType(Library.Find(ObjectId), Dto.Topic).Text = document.DocumentElement
            Library.Save()
        End Sub
    End Class

    Public Class Book
        Inherits ObjectService(Of Dto.Book)

        Public Sub Update(ByVal Item As Dto.Book)
            Library.Put(Item)
        End Sub
    End Class

    Public Class Hyperlink
        Inherits ObjectService(Of Dto.Hyperlink)

        Public Sub Update(ByVal Item As Dto.Hyperlink)
            Library.Put(Item)
        End Sub
    End Class

    Public Class File
        Inherits ObjectService(Of Dto.File)
    End Class

    Public Class Variable
        Inherits Service

        Public Function GetAll() As List(Of Dto.Variable)
            Return Library.Objects.OfType(Of Dto.Variable)().Select(Function(item) Store.Library.Copy(item)).ToList()
        End Function

        ''' <summary>The object is no longer a variant of its parent.</summary>
        Public Sub RemoveVariantAssociation(ByVal ObjectId As Integer)
            Library.Find(ObjectId).VariantParentId = 0
            Library.Save()
        End Sub
    End Class

    Public Class ReleaseState
        Inherits Service

        Public Function GetAll() As List(Of Dto.ReleaseState)
            Return Library.ReleaseStates.Select(Function(item) Store.Library.Copy(item)).ToList()
        End Function
    End Class

    Public Class Style
        Inherits Service

        Public Function GetStyleList(ByVal Type As StyleType) As List(Of StyleInfoItem)
            Return Library.Objects.OfType(Of Dto.Style)().Where(Function(s) s.StyleType = Type).
                Select(Function(s) New StyleInfoItem With {.Id = s.ObjectId, .Description = s.Description}).ToList()
        End Function
    End Class

End Namespace
