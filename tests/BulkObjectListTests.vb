''' <summary>
''' Tests the Bulk Replace, Bulk Delete and Bulk Add Objects to Book commands, each given id lines
''' through txtReplaceObjects. In the fixture, topic 100 is referenced from book 200's table of
''' contents, from a tref in topic 101 and from two hyperlinks, and topic 105 is its variant. After
''' a run, the tests reload the library file through Toc and Targets to see where references now
''' point. They read error and warning counts from the last message box the harness answered. The
''' last test shows that a failed login or an unverifiable key leaves the file as it was.
''' </summary>
Public Class BulkObjectListTests

    Private Shared ReadOnly Objects As XElement =
        <Objects>
            <Topic ObjectId="100" Description="A"><Text><p id="10">A</p></Text></Topic>
            <Topic ObjectId="101" Description="B"><Text><p id="10">B <tref id="100"/></p></Text></Topic>
            <Topic ObjectId="102" Description="C"><Text><p id="10">C</p></Text></Topic>
            <Topic ObjectId="105" Description="A (variant)" VariantParentId="100"><Text><p id="10">A</p></Text></Topic>
            <Book ObjectId="200" Description="Guide"><TableOfContents><Entry ObjectId="100"/><Entry ObjectId="102"/></TableOfContents></Book>
            <Hyperlink ObjectId="300" Description="Link"><TopicTargets><TopicId>100</TopicId></TopicTargets></Hyperlink>
            <Hyperlink ObjectId="301" Description="Both"><TopicTargets><TopicId>100</TopicId><TopicId>101</TopicId></TopicTargets></Hyperlink>
        </Objects>

    Private Shared Function Toc(ByVal Library As TestLibrary) As IEnumerable(Of String)
        ' Entry ids of book 200, in table-of-contents order.
        Return Library.Item(200).<TableOfContents>.<Entry>.Select(Function(t) t.@ObjectId)
    End Function

    Private Shared Function Targets(ByVal Library As TestLibrary, ByVal ObjectId As Integer) As IEnumerable(Of String)
        Return Library.Item(ObjectId).<TopicTargets>.<TopicId>.Select(Function(t) t.Value)
    End Function

    <Fact>
    Public Sub BulkReplacePointsEveryReferenceAtTheReplacement()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)

        ' "100,102" means replace 100 with 102. The contents held 100 and 102, so they become 102
        ' twice: the duplicate is kept.
        Session.Run("Bulk Replace...", {}, "txtReplaceObjects", "100,102")

        Assert.Equal({"102", "102"}, Toc(Library))
        Assert.Equal({"102"}, Targets(Library, 300))
        Assert.Equal("102", Library.Item(101).<Text>.<p>.<tref>.@id)
        ' Carriage returns are stripped so the match holds whatever line ending the message uses.
        Assert.Contains("Errors: 0" & vbLf & "Warnings: 0", Session.Messages.Last().Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub BulkReplaceWarnsOfBadLinesAndKeepsOneTargetPerHyperlink()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)

        ' A semicolon separator and an unknown id 999 each give one warning.
        For Each Line In {"100;101", "100,999"}
            Session.Run("Bulk Replace...", {}, "txtReplaceObjects", Line)
            Assert.Contains("Warnings: 1", Session.Messages.Last())
        Next
        ' Comparing with a fresh library built from the same objects shows that neither warned run
        ' wrote anything.
        Assert.Equal(XElement.Load(New TestLibrary(Objects).FileName).<Objects>.Single().ToString(), XElement.Load(Library.FileName).<Objects>.Single().ToString())

        ' A tab also separates the ids. Hyperlink 301 already targeted 101, so it ends with that
        ' single target, not two.
        Session.Run("Bulk Replace...", {}, "txtReplaceObjects", "100" & vbTab & "101")
        Assert.Equal({"101"}, Targets(Library, 301))
        Assert.Equal({"101"}, Targets(Library, 300))
    End Sub

    <Fact>
    Public Sub BulkDeleteDeletesAVariant()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)

        Session.Run("Bulk Delete...", {}, "txtReplaceObjects", "105")

        ' Only the variant goes; its parent 100 stays.
        Assert.Null(Library.Item(105))
        Assert.NotNull(Library.Item(100))
    End Sub

    <Fact>
    Public Sub BulkDeleteSkipsALineThatIsNotANumber()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)

        Session.Run("Bulk Delete...", {}, "txtReplaceObjects", "10x")

        Assert.Contains("Warnings: 1", Session.Messages.Last())
        ' All seven fixture objects remain after the warning.
        Assert.Equal(7, XElement.Load(Library.FileName).<Objects>.Elements().Count())
    End Sub

    <Fact>
    Public Sub BulkAddObjectsToBookAppendsToTheTableOfContents()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)

        ' The selected book 200 is the destination, and the new entry is appended after the
        ' existing ones.
        Session.Run("Bulk Add Objects to Book...", {200}, "txtReplaceObjects", "101")
        Assert.Equal({"100", "102", "101"}, Toc(Library))

        ' Id 999 is not in the library, so the contents are unchanged.
        Session.Run("Bulk Add Objects to Book...", {200}, "txtReplaceObjects", "999")
        Assert.Equal({"100", "102", "101"}, Toc(Library))
    End Sub

    <Fact>
    Public Sub AWrongPasswordOrAKeyThatCannotBeVerifiedChangesNothing()
        Dim Library As New TestLibrary(Objects)
        ' With the wrong password, the connection fails before any work and only that message is
        ' shown.
        Dim Session As New HostSession(Library) With {.Password = "wrong"}

        Session.Run("Bulk Delete...", {}, "txtReplaceObjects", "102")
        Assert.StartsWith("Cannot connect", Session.Messages.Single())

        Session.Password = "secret"
        ' A key that cannot be verified stops the run with a licence error. Finally clears it so
        ' later tests start without a key.
        aitextrapi_maintenance.My.Settings.Key = "ABCD-1234"
        Try
            Session.Run("Bulk Delete...", {}, "txtReplaceObjects", "102")
        Finally
            aitextrapi_maintenance.My.Settings.Key = ""
        End Try
        Assert.Equal("ERROR: Invalid Licence", Session.Messages.Single())
        Assert.NotNull(Library.Item(102))
    End Sub

End Class
