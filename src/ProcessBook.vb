' Carries the options for one book-processing run: the book, style and text matching choices,
' publishing profile, an optional new book and variant criteria. They are plain auto-properties
' with no checks or behaviour.
Imports System.Data.SqlClient
Imports AuthorIT.API.Commands
Imports AuthorIT.API.Services
Imports AuthorIT.API.Query
Imports AuthorIT.API.Dto
Imports System.Collections.Generic
Imports AuthorIT.API.Enums

Public Class ProcessBook

#Region "Properties"
    Public Property BookObject As AuthorIT.API.Dto.Book
    Public Property MatchStyles As Boolean
    Public Property StyleType As String
    Public Property MatchText As String
    Public Property ExactMatch As Boolean
    Public Property MatchCase As Boolean
    Public Property FindStyleID As Integer
    Public Property PublishingProfile As ObjectBrief
    Public Property CreateNewBook As Boolean
    Public Property NewBook As AuthorIT.API.Dto.Book
    ''' <summary>
    ''' Starts as Nothing, so a caller assigns a list before adding criteria.
    ''' </summary>
    Public Property VariantCriteria As List(Of AuthorIT.API.Dto.VariableAssignment)
    Public Property IncludeVariantTopics As Boolean
    Public Property IncludeTopicText As Boolean


#End Region

End Class
