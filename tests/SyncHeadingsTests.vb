Imports aitextrapi_maintenance

Public Class SyncHeadingsTests

    Private Shared Function Topic(ByVal Id As Integer, ByVal Print As String) As XElement
        ' Every topic gets Description "Topic n" and the same Help and Web headings. Topic 102's
        ' print heading "Web" therefore already equals its web heading.
        Return <Topic ObjectId=<%= Id %> Description=<%= "Topic " & Id %> PrintHeading=<%= Print %> HelpHeading="Help" WebHeading="Web">
                   <Text><p id="10">Text</p></Text>
               </Topic>
    End Function

    ''' <summary>
    ''' Base answers: copy the print heading to the description and the web heading only. The
    ''' harness sets the pairs in order, so a pair appended later overrides one given here.
    ''' </summary>
    Private Shared ReadOnly Fields As Object() = {"rdoFromPrint", True, "chkToDesc", True, "chkToPrint", False, "chkToHelp", False,
        "chkToWeb", True, "chkToTopicText", False, "chkUseRegEx", False, "txtPrefixText", "", "txtSuffix", ""}

    <Fact>
    Public Sub UpdatesTheHeadingsOfTheSelectedTopics()
        Dim Library As New TestLibrary(<Objects><%= Topic(100, "Alpha") %><%= Topic(101, "Beta") %><%= Topic(102, "Web") %></Objects>)
        Dim Session As New HostSession(Library)

        Session.Run("Sync Headings...", {100, 101, 102}, Fields.Concat({"txtSaveToFile", Library.File("sync.csv"), "chkUpdateTopics", True}).ToArray())

        Dim Report = Library.Lines("sync.csv")
        Assert.Equal("""Sync From:"",""Print""", Report.First())
        ' Row 102 still reports an update, since its description changes even though its web
        ' heading already matched.
        Assert.Equal({
            """Object ID"",""Original Description"",""Original Print Heading"",""Original Help Heading"",""Original Web Heading"",""New Description/Heading"",""Updates to Topic?""",
            """100"",""Topic 100"",""Alpha"",""Help"",""Web"",""Alpha"",""True""",
            """101"",""Topic 101"",""Beta"",""Help"",""Web"",""Beta"",""True""",
            """102"",""Topic 102"",""Web"",""Help"",""Web"",""Web"",""True"""}, Report.Skip(Report.Length - 4))
        Assert.Equal({"Alpha", "Alpha"}, {Library.Item(100).@Description, Library.Item(100).@WebHeading})
        Assert.Equal({"Beta", "Beta"}, {Library.Item(101).@Description, Library.Item(101).@WebHeading})
        ' Help headings stay unchanged because chkToHelp is off.
        Assert.Equal({"Web", "Web", "Help"}, {Library.Item(102).@Description, Library.Item(102).@WebHeading, Library.Item(102).@HelpHeading})
    End Sub

    <Fact>
    Public Sub SyncsToAnEmptyFirstParagraph()
        ' The first paragraph is empty.
        Dim Library As New TestLibrary(<Objects><Topic ObjectId="100" Description="Topic" PrintHeading="Alpha"><Text><p id="10"/><p id="10">Text</p></Text></Topic></Objects>)
        Dim Session As New HostSession(Library)

        Session.Run("Sync Headings...", {100}, Fields.Concat({"chkToDesc", False, "chkToWeb", False, "chkToTopicText", True,
                    "txtSaveToFile", Library.File("text.csv"), "chkUpdateTopics", True}).ToArray())

        ' The print heading fills the empty first paragraph, and the second paragraph is kept.
        Assert.Equal("<Text><p id=""10"">Alpha</p><p id=""10"">Text</p></Text>", Library.Item(100).<Text>.Single().ToString(SaveOptions.DisableFormatting))
    End Sub

    <Fact>
    Public Sub NewHeadingAppliesTheRegularExpressionOnlyWhenAskedAndAddsPrefixAndSuffix()
        ' The expression turns "1. " into "Chapter 1: ". The prefix and suffix then wrap the whole
        ' heading, trailing space included.
        Assert.Equal("[Chapter 1: Intro]", RegExFunctions.GetNewHeading(True, "1. Intro ", "^(\d+)\. ", "Chapter $1: ", "[", "]"))
        ' With the expression off, the heading is only wrapped.
        Assert.Equal("[1. Intro ]", RegExFunctions.GetNewHeading(False, "1. Intro ", "^(\d+)\. ", "Chapter $1: ", "[", "]"))
        ' When the expression does not match, the heading is returned unchanged.
        Assert.Equal("Intro", RegExFunctions.GetNewHeading(True, "Intro", "x", "y", "", ""))
    End Sub

    <Fact>
    Public Sub ATrialRunStopsAtTheTrialLimit()
        Dim Ids = Enumerable.Range(100, 7).ToArray()
        Dim Library As New TestLibrary(<Objects><%= From Id In Ids Select Topic(Id, "Heading " & Id) %></Objects>)
        ' HostSession clears the stored key, so this run is a trial.
        Dim Session As New HostSession(Library)

        Session.Run("Sync Headings...", Ids, Fields.Concat({"txtSaveToFile", Library.File("trial.csv"), "chkUpdateTopics", False}).ToArray())

        ' Rows are counted after the column header line.
        Dim Rows = Library.Lines("trial.csv").SkipWhile(Function(l) Not l.StartsWith("""Object ID""")).Skip(1)
        Assert.Equal(Session.Plugin.TRIAL_LIMIT, Rows.Count())
        ' chkUpdateTopics is off, so the library keeps the original description.
        Assert.Equal("Topic 100", Library.Item(100).@Description)
    End Sub

End Class
