' Stand-in for the host application's plug-in interface (AuthorIT.Extensibility): what the plug-in
' registers, and what the host hands to it when the user clicks a command.
Imports System.Drawing

Namespace AuthorIT.Extensibility

    ''' <summary>Marks a class that the host constructs with an AitApplicationProxy.</summary>
    Public Interface IPlugin
    End Interface

    Public Enum ObjectType
        Topic
        Book
    End Enum

    Public Enum TargetForm
        Library
    End Enum

    Public Enum RefreshType
        Updated
    End Enum

    Public Class AuthoritEventArgs
        Inherits EventArgs
        Public Property SelectedObjectIDs As New List(Of Integer)
        Public Property CurrentFolderId As Integer
        Public Property Username As String
        Public Property Password As String
        ''' <summary>The library file that the host has open.</summary>
        Public Property LibraryFile As String
    End Class

    Public Class ContextMenuAddArgs
        Public Property PluginName As String
        Public Property SelectedObjectsMin As Integer
        ''' <summary>0 means no maximum.</summary>
        Public Property SelectedObjectsMax As Integer
        Public Property SelectedObjectsTypes As ObjectType()
        Public Property SelectedObjectsSameType As Boolean
        Public Property OnClick As EventHandler(Of AuthoritEventArgs)
    End Class

    Public Class ToolbarAddArgs
        Public Property PluginName As String
        Public Property TargetForm As TargetForm
        Public Property TargetGroupName As String
        Public Property TargetButtonName As String
        Public Property IconImage As Image
        Public Property Tooltip As String
        Public Property OnClick As EventHandler(Of AuthoritEventArgs)
    End Class

    Public Class ObjectRefreshArgs
        Public Property ObjectID As Integer
        Public Property Reason As RefreshType
    End Class

    ''' <summary>The host's side: keeps what the plug-in registers and passes on refresh requests.</summary>
    Public Class AitApplicationProxy
        Public ReadOnly Property ContextMenuItems As New List(Of ContextMenuAddArgs)
        Public ReadOnly Property ToolbarItems As New List(Of ToolbarAddArgs)
        Public Event ObjectRefreshed As EventHandler(Of ObjectRefreshArgs)

        Public Sub AddPluginToObjectContextMenu(ByVal Args As ContextMenuAddArgs)
            ContextMenuItems.Add(Args)
        End Sub

        Public Sub AddPluginToToolbar(ByVal Args As ToolbarAddArgs)
            ToolbarItems.Add(Args)
        End Sub

        Public Sub RefreshObject(ByVal Args As ObjectRefreshArgs)
            RaiseEvent ObjectRefreshed(Me, Args)
        End Sub
    End Class

End Namespace
