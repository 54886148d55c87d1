Imports System.Reflection
Imports AuthorIT.Extensibility

' The jobs show forms, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A library file in a temporary folder, with a user, a folder and release states, and the given objects.
''' </summary>
Friend Class TestLibrary
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly FileName As String = Path.Combine(Folder, "Library.xml")

    Public Sub New(ByVal Objects As XElement)
        Directory.CreateDirectory(Folder)
        Call <Library Name="Test">
                 <Users><User Name="author" Password="secret"/></Users>
                 <Folders><Folder Id="1" Name="Topics"/></Folders>
                 <ReleaseStates>
                     <ReleaseState ReleaseStateId="1" Name="Draft"/>
                     <ReleaseState ReleaseStateId="3" Name="Obsolete"/>
                 </ReleaseStates>
                 <%= Objects %>
             </Library>.Save(FileName)
    End Sub

    ''' <summary>The object with this id as the library file holds it now, or Nothing.</summary>
    Public Function Item(ByVal ObjectId As Integer) As XElement
        Return XElement.Load(FileName).<Objects>.Elements().SingleOrDefault(Function(o) o.@ObjectId = CStr(ObjectId))
    End Function

    Public Function File(ByVal Name As String) As String
        Return Path.Combine(Folder, Name)
    End Function

    Public Function Lines(ByVal Name As String) As String()
        Return IO.File.ReadAllLines(File(Name))
    End Function
End Class

''' <summary>
''' Plays the host and the user: constructs the plug-in with a proxy, calls a registered command as the
''' host does and, while it runs, fills its dialog, clicks Go, answers the message boxes (Yes, or OK where
''' there is no Yes) and types CONFIRM into the input box.
''' </summary>
Friend Class HostSession
    Public ReadOnly Proxy As New AitApplicationProxy
    Public ReadOnly Plugin As aitextrapi_maintenance.aitextrapi_maintenance
    Public ReadOnly Library As TestLibrary
    Public ReadOnly Messages As New List(Of String)
    Public Password As String = "secret"
    Private ReadOnly Handled As New HashSet(Of Form)
    Private Fields As Object()

    Public Sub New(ByVal Library As TestLibrary)
        Me.Library = Library
        aitextrapi_maintenance.My.Settings.Key = ""
        Plugin = New aitextrapi_maintenance.aitextrapi_maintenance(Proxy)
    End Sub

    ''' <summary>Runs the command; Fields are pairs of a dialog control's name and its value.</summary>
    Public Sub Run(ByVal Command As String, ByVal Selected As Integer(), ParamArray Fields As Object())
        Dim OnClick = Proxy.ToolbarItems.Where(Function(t) t.PluginName = Command).Select(Function(t) t.OnClick).
            Concat(Proxy.ContextMenuItems.Where(Function(c) c.PluginName = Command).Select(Function(c) c.OnClick)).Single()
        Me.Fields = Fields
        Messages.Clear()
        Dim Driver As New Timer With {.Interval = 50}
        AddHandler Driver.Tick, AddressOf Drive
        Driver.Start()
        Try
            OnClick(Me, New AuthoritEventArgs With {.SelectedObjectIDs = Selected.ToList(), .CurrentFolderId = 1,
                    .Username = "author", .Password = Password, .LibraryFile = Library.FileName})
        Finally
            Driver.Stop()
            For Each Window In Application.OpenForms.Cast(Of Form)().ToList()
                Window.Close()
            Next
        End Try
    End Sub

    Private Sub Drive(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the window opened last: a dialog whose Load shows a message box waits until it is answered.
        Dim Window = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso Not TypeOf f Is aitextrapi_maintenance.frmProgress)
        If Window IsNot Nothing AndAlso Handled.Add(Window) Then
            ' Answered after the tick, so that the timer goes on for the windows that this one opens.
            Window.BeginInvoke(New Action(Of Form)(AddressOf Answer), Window)
        End If
    End Sub

    Private Sub Answer(ByVal Window As Form)
        Dim MessageText = Window.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If MessageText IsNot Nothing Then
            Messages.Add(CStr(MessageText.GetValue(Window)))
            Dim Buttons = Window.Controls.OfType(Of Button)()
            Dim Choice = If(Buttons.Any(Function(b) b.Text = "Yes"), "Yes", "OK")
            Buttons.Single(Function(b) b.Text = Choice).PerformClick()
        ElseIf Window.GetType() Is GetType(Form) Then
            ' VB's input box
            Window.Controls.OfType(Of TextBox)().Single().Text = "CONFIRM"
            Window.Controls.OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
        Else
            For i = 0 To Fields.Length - 2 Step 2
                Dim Control = Window.Controls.Find(CStr(Fields(i)), True).Single()
                If TypeOf Control Is CheckBox Then
                    CType(Control, CheckBox).Checked = CBool(Fields(i + 1))
                ElseIf TypeOf Control Is RadioButton Then
                    CType(Control, RadioButton).Checked = CBool(Fields(i + 1))
                ElseIf TypeOf Control Is ComboBox Then
                    CType(Control, ComboBox).SelectedValue = Fields(i + 1)
                Else
                    Control.Text = CStr(Fields(i + 1))
                End If
            Next
            CType(Window.Controls.Find("btnOK", True).Single(), Button).PerformClick()
            ' A dialog that refused the input stays open: close it, as a user gives up.
            If Window.DialogResult = DialogResult.None Then Window.DialogResult = DialogResult.Cancel
        End If
    End Sub
End Class
