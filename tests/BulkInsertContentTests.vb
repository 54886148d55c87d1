Imports aitextrapi_maintenance
Imports aitextrapi_maintenance.TopicXML
Imports AuthorIT.API

Public Class BulkInsertContentTests

    ''' <summary>
    ''' Two styles and three objects. Paragraph style 10 is what every paragraph of topics 100 and
    ''' 101 uses. Character style 12 is used by the in-paragraph find test. Book 200 is in the
    ''' file-reading test and is dropped there because it is not a topic.
    ''' </summary>
    Private Shared ReadOnly Objects As XElement =
        <Objects>
            <Style ObjectId="10" Description="Body Text" StyleType="Para"/>
            <Style ObjectId="12" Description="Strong" StyleType="Char"/>
            <Topic ObjectId="100" Description="First" FolderId="1"><Text><p id="10">One</p></Text></Topic>
            <Topic ObjectId="101" Description="Second" FolderId="1"><Text><p id="10">Two</p><p id="10">More</p></Text></Topic>
            <Book ObjectId="200" Description="Guide"/>
        </Objects>

    <Fact>
    Public Sub InsertsTextAfterTheLastParagraphOfTheSelectedTopics()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)
        ' Session.Run looks the command up with Single(), which would throw without a clear reason
        ' if the command were not registered; this assertion fails first and says why.
        Assert.True(Session.Proxy.ToolbarItems.Any(Function(t) t.PluginName = "Bulk Insert Content..."), "Needs a developer domain: see the README's test command.")

        ' The harness writes each name/value pair into the dialog in order, then clicks btnOK. The
        ' combo takes 10 as its SelectedValue, so the style is chosen by id. The find text stays
        ' empty because the position is AfterLastPara.
        Session.Run("Bulk Insert Content...", {100, 101}, "rdoProcessSelectedObjects", True, "rdoContentToInsert_Text", True,
                    "txtContentToInsert_Text", "Added", "rdoPositionToInsert_AfterLastPara", True, "cmbNewParaStyle", 10,
                    "txtFindText", "", "txtSaveToFile", Library.File("insert.csv"), "chkUpdateTopics", True)

        ' The report starts with the run's settings, then a blank line, then one row per processed
        ' topic. The style is written as its description with its id in parentheses, looked up
        ' from Style 10 in the library.
        Assert.Equal({
            """Processing objects from: SelectedObjects""",
            """Content to Insert: Insert Text: Added""",
            """Insert Paragarph Style: Body Text (10)""",
            """Match Case: False""",
            """Match Whole Word: False""",
            """Insert position: After Last Para""",
            "",
            """Topic Object ID"",""Description"",""Topic Updated""",
            """100"",""First"",""True""",
            """101"",""Second"",""True"""}, Library.Lines("insert.csv"))
        Assert.Equal("<Text><p id=""10"">One</p><p id=""10"">Added</p></Text>", Library.Item(100).<Text>.Single().ToString(SaveOptions.DisableFormatting))
        ' Topic 101 has two paragraphs, and the new one lands after "More", not after the first.
        Assert.Equal("<Text><p id=""10"">Two</p><p id=""10"">More</p><p id=""10"">Added</p></Text>", Library.Item(101).<Text>.Single().ToString(SaveOptions.DisableFormatting))
    End Sub

    <Fact>
    Public Sub InsertsAParagraphBeforeTheFirstOrAfterTheLast()
        ' Each tuple holds the input XML, the position, the kind of content, the content and the
        ' expected XML. The style id passed is 11, so only inserted paragraphs carry 11. An
        ' embedded topic "40" becomes a paragraph holding a tref to 40. An empty Text still
        ' receives the paragraph and counts as updated.
        Dim Cases = {
            ("<Text><p id=""10"">One</p><p id=""10"">Two</p></Text>", TopicInsertPosition.BeforeFirstPara, ContentToInsert.Text, "New",
             "<Text><p id=""11"">New</p><p id=""10"">One</p><p id=""10"">Two</p></Text>"),
            ("<Text><p id=""10"">One</p><p id=""10"">Two</p></Text>", TopicInsertPosition.AfterLastPara, ContentToInsert.EmbedTopic, "40",
             "<Text><p id=""10"">One</p><p id=""10"">Two</p><p id=""11""><tref id=""40"" /></p></Text>"),
            ("<Text />", TopicInsertPosition.BeforeFirstPara, ContentToInsert.Text, "New", "<Text><p id=""11"">New</p></Text>")}
        For Each c In Cases
            Dim Text = c.Item1
            Dim Updated As Boolean
            ' Text is read back after the call, so the method hands the new XML back through that
            ' argument. Updated must also come back True.
            TopicXML.InsertContextIntoTopicText(Text, c.Item2, c.Item3, "", False, False, c.Item4, 11, Updated)
            Assert.Equal(c.Item5, Text)
            Assert.True(Updated)
        Next
    End Sub

    <Fact>
    Public Sub InsertsAtTheFoundTextAndKeepsTheRestOfTheParagraph()
        ' The find text "IT'S" differs in case from "It's", and match case is off, so it still
        ' matches. The content goes right after the match, before the space. The cs run and the
        ' escaped ampersand are kept as they were.
        Dim Text = "<Text><p id=""10"">It's <cs id=""12"">one</cs> &amp; two</p><p id=""10"">Other</p></Text>"
        Dim Updated As Boolean
        TopicXML.InsertContextIntoTopicText(Text, TopicInsertPosition.FindAndInsertAfter, ContentToInsert.Text, "IT'S", False, False, "5 more", 0, Updated)
        Assert.Equal("<Text><p id=""10"">It's5 more <cs id=""12"">one</cs> &amp; two</p><p id=""10"">Other</p></Text>", Text)
    End Sub

    <Fact>
    Public Sub LimitedModeRestoresNoFindPositionAndTheHiddenFindTextNarrowsNothing()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)
        ' These saved defaults would open the dialog on the find position, with "One" as the find
        ' text.
        aitextrapi_maintenance.My.Settings.DefProcessToipcsPositionToInsert = "FindAndInsertAfter"
        aitextrapi_maintenance.My.Settings.DefProcessToipcsFindText = "One"
        ' FormParaStyles gives the style combo its one entry before the form loads.
        Using Dialog As New frmBulkInsertContent With {.FormParaStyles = New Dictionary(Of Integer, String) From {{10, "Body Text"}}}
            Dialog.Show()
            Assert.False(Dialog.rdoPositionToInsert_FindAndInsertAfter.Checked)
            Assert.False(Dialog.rdoProcessEntireLibrary.Enabled)
        End Using

        ' No topics are selected, so the current folder (id 1 in the harness) supplies both
        ' topics. The find text restored from settings stays hidden and filters nothing.
        Session.Run("Bulk Insert Content...", {}, "rdoProcessCurrentFolder", True, "rdoContentToInsert_Text", True, "txtContentToInsert_Text", "Added",
                    "rdoPositionToInsert_AfterLastPara", True, "cmbNewParaStyle", 10, "txtSaveToFile", Library.File("folder.csv"), "chkUpdateTopics", True)

        Assert.Equal("<Text><p id=""10"">One</p><p id=""10"">Added</p></Text>", Library.Item(100).<Text>.Single().ToString(SaveOptions.DisableFormatting))
        ' Topic 101 holds no "One" yet still gains a third paragraph, after "Two" and "More".
        Assert.Equal(3, Library.Item(101).<Text>.<p>.Count())
    End Sub

    <Fact>
    Public Sub ReadsFromAFileOnlyExistingObjectsOfTheRightType()
        Dim Library As New TestLibrary(Objects)
        ' Of these lines, " 101 " is trimmed and kept and "100" is kept. "999" is not in the
        ' library, "abc" is not a number, and "200" is a book, not a topic.
        IO.File.WriteAllLines(Library.File("ids.txt"), {" 101 ", "999", "abc", "200", "100"})
        Dim Context As New ApplicationContext(New Configuration.LibraryConfigurationList(
            New Configuration.LibraryConfiguration With {.LibraryFile = Library.FileName}))
        Dim Found As New List(Of Dto.ObjectBrief)

        ' The method is called directly, with an object service built from a context for this
        ' library file. It fills Found.
        Call New HostSession(Library).Plugin.GetObjectsToProcess("FromFile", False, Dto.ObjectType.Topic, Nothing, Library.File("ids.txt"), 0, "",
            Context.GetServiceInstance(Of Services.ObjectCommon)(), Found)

        ' Found keeps the order of the file, so 101 comes before 100.
        Assert.Equal({101, 100}, Found.Select(Function(o) o.ObjectId))
    End Sub

End Class
