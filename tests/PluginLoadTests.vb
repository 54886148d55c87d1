Imports AuthorIT.Extensibility

Public Class PluginLoadTests

    <Fact>
    Public Sub ConstructorRegistersTheCommands()
        Dim Proxy As New AitApplicationProxy
        Dim Plugin As New aitextrapi_maintenance.aitextrapi_maintenance(Proxy)

        ' Each button reads "group: command (button name)", in registration order.
        Dim Toolbar = Proxy.ToolbarItems.Select(Function(t) t.TargetGroupName & ": " & t.PluginName & " (" & t.TargetButtonName & ")").ToList()
        Dim Expected = New List(Of String) From {
            "Data: Bulk Delete... (Bulk Delete)",
            "Data: External Files Not Being Used by File Objects (External Files Not Used)",
            "Data: File Objects With Missing External Files (Check Missing External Files)",
            "Data: MarK Unused Objects (Mark Unused Objects)",
            "Data: Bulk Update Hyperlinks (Bulk Update Hyperlinks)",
            "Versioning: Bulk Replace... (Bulk Replace)",
            "Variables: Variables Report (Variables Report)"}
        ' Only the developer domains get Bulk Insert Content; the README's test command runs under one.
        If aitextrapi_maintenance.General.IsBrinevanPC() Then Expected.Insert(0, "Data: Bulk Insert Content... (Bulk Insert Content)")
        Assert.Equal(Expected, Toolbar)
        ' Every toolbar button must have an icon.
        Assert.All(Proxy.ToolbarItems, Sub(t) Assert.NotNull(t.IconImage))

        ' Each context-menu entry gives its minimum and maximum selection counts, the allowed
        ' object types and the same-type flag.
        Dim Menu = Proxy.ContextMenuItems.Select(Function(c) c.PluginName & " " & c.SelectedObjectsMin & "-" & c.SelectedObjectsMax & " " &
            String.Join("/", c.SelectedObjectsTypes) & " " & c.SelectedObjectsSameType).ToList()
        ' Bulk Add Objects to Book needs exactly one book selected.
        Assert.Equal({"Sync Headings... 1-0 Topic/Book True", "Bulk Add Objects to Book... 1-1 Book True"}, Menu)
    End Sub

End Class
