' Stand-in for the host application, which can't be had here. It opens a library file, constructs
' the plug-in with an AitApplicationProxy as the host does, and offers what the plug-in registered:
' toolbar buttons, and a context menu on the list of the library's objects.
' Start: mono Host.exe <library file> [user] [password]
Imports AuthorIT.API.Store
Imports AuthorIT.Extensibility

Public Class HostForm
    Inherits Form

    Private ReadOnly LibraryFile, Username, Password As String
    Private ReadOnly Proxy As New AitApplicationProxy
    Private ReadOnly Plugin As IPlugin
    Private ReadOnly Objects As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .MultiSelect = True}
    Private ReadOnly Folders As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly Toolbar As New ToolStrip
    Private ReadOnly ContextMenu As New ContextMenuStrip

    Public Shared Sub Main(ByVal Args As String())
        ' As a Windows Forms host on .NET does by default: an exception that an event handler does not
        ' catch is shown in the exception dialog, and after Ignore the user goes on.
        AddHandler Application.ThreadException,
            Sub(sender, e)
                If New ThreadExceptionDialog(e.Exception).ShowDialog() = DialogResult.Abort Then Application.Exit()
            End Sub
        Application.Run(New HostForm(Args(0), If(Args.Length > 1, Args(1), ""), If(Args.Length > 2, Args(2), "")))
    End Sub

    Public Sub New(ByVal LibraryFile As String, ByVal Username As String, ByVal Password As String)
        Me.LibraryFile = LibraryFile : Me.Username = Username : Me.Password = Password
        Size = New Drawing.Size(800, 500)
        For Each column In {"ID", "Type", "Description", "Folder"}
            Objects.Columns.Add(column, If(column = "Description", 400, 90))
        Next
        Objects.ContextMenuStrip = ContextMenu
        Controls.AddRange({Objects, Folders, Toolbar})
        Plugin = New aitextrapi_maintenance.aitextrapi_maintenance(Proxy)
        AddHandler Proxy.ObjectRefreshed, Sub() Reload()
        For Each item In Proxy.ToolbarItems
            Dim args = item
            Toolbar.Items.Add(New ToolStripButton(args.TargetButtonName, args.IconImage, Sub() Run(args.OnClick)) With
                {.ToolTipText = args.Tooltip, .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText})
        Next
        For Each item In Proxy.ContextMenuItems
            Dim args = item
            ContextMenu.Items.Add(New ToolStripMenuItem(args.PluginName, Nothing, Sub() Run(args.OnClick)) With {.Tag = args})
        Next
        AddHandler ContextMenu.Opening, AddressOf EnableContextMenu
        Reload()
    End Sub

    ''' <summary>Lists the library's objects that are not deleted, and its folders.</summary>
    Private Sub Reload()
        Dim Library = AuthorIT.API.Store.Library.Load(LibraryFile)
        Text = "Library: " & Library.Name
        Dim FolderNames = Library.Folders.ToDictionary(Function(f) f.Id, Function(f) f.Name)
        Objects.Items.Clear()
        For Each item In Library.Objects.Where(Function(o) Not o.IsDeleted)
            Objects.Items.Add(New ListViewItem({CStr(item.ObjectId), item.ObjectType.ToString(), item.Description,
                If(FolderNames.ContainsKey(item.FolderId), FolderNames(item.FolderId), "")}) With {.Tag = item})
        Next
        Dim Selected = Folders.SelectedItem
        Folders.Items.Clear()
        Folders.Items.Add(New Folder With {.Id = 0, .Name = "(no current folder)"})
        Folders.Items.AddRange(Library.Folders.ToArray())
        Folders.DisplayMember = "Name"
        Folders.SelectedIndex = Math.Max(0, Library.Folders.FindIndex(Function(f) Selected IsNot Nothing AndAlso f.Id = CType(Selected, Folder).Id) + 1)
    End Sub

    Private Function SelectedObjects() As List(Of AuthorIT.API.Dto.ObjectBrief)
        Return Objects.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) CType(i.Tag, AuthorIT.API.Dto.ObjectBrief)).ToList()
    End Function

    ''' <summary>A command is enabled when the selection fits its registration.</summary>
    Private Sub EnableContextMenu(ByVal sender As Object, ByVal e As EventArgs)
        Dim Selection = SelectedObjects()
        Dim Types = Selection.Select(Function(o) o.ObjectType.ToString()).Distinct().ToList()
        For Each item As ToolStripItem In ContextMenu.Items
            Dim args = CType(item.Tag, ContextMenuAddArgs)
            item.Enabled = Selection.Count >= args.SelectedObjectsMin And (args.SelectedObjectsMax = 0 Or Selection.Count <= args.SelectedObjectsMax) And
                Types.All(Function(t) args.SelectedObjectsTypes.Any(Function(a) a.ToString() = t)) And Not (args.SelectedObjectsSameType And Types.Count > 1)
        Next
    End Sub

    Private Sub Run(ByVal OnClick As EventHandler(Of AuthoritEventArgs))
        OnClick(Me, New AuthoritEventArgs With {.SelectedObjectIDs = SelectedObjects().Select(Function(o) o.ObjectId).ToList(),
            .CurrentFolderId = CType(Folders.SelectedItem, Folder).Id, .Username = Username, .Password = Password, .LibraryFile = LibraryFile})
        Reload()
    End Sub

End Class
