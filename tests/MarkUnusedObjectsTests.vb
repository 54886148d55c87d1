''' <summary>
''' Tests Mark Unused Objects. Topic 100 is used by book 200's contents, topic 104 by nothing, 105
''' is a variant of 104, and hyperlink 302 is used by nothing. The report lists each selected object
''' with its use and URLs. Objects marked unused are moved to the chosen release state, and their
''' web targets are removed when chkRemoveURLs is set. A variant is reported with its parent but is
''' not moved.
''' </summary>
Public Class MarkUnusedObjectsTests

    Private Shared ReadOnly Objects As XElement =
        <Objects>
            <Topic ObjectId="100" Description="Used" ReleaseStateId="1"><Text><p id="10">Text</p></Text></Topic>
            <Topic ObjectId="104" Description="Unused" ReleaseStateId="1"><Text><p id="10">Text</p></Text></Topic>
            <Topic ObjectId="105" Description="Variant" VariantParentId="104" ReleaseStateId="1"><Text><p id="10">Text</p></Text></Topic>
            <Book ObjectId="200" Description="Guide"><TableOfContents><Entry ObjectId="100"/></TableOfContents></Book>
            <Hyperlink ObjectId="302" Description="Retired" ReleaseStateId="1">
                <WebTargets><WebTarget Description="Archive" Url="http://www.example.com/archive.html"/></WebTargets>
            </Hyperlink>
        </Objects>

    <Fact>
    Public Sub MarksTheUnusedObjectsAndRemovesTheirUrls()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)

        ' The combo's value 3 is a release state id from the harness library.
        Session.Run("MarK Unused Objects", {100, 104, 302}, "txtSaveToFile", Library.File("unused.csv"), "cmbChangeToReleaseStates", 3,
                    "chkRemoveURLs", True, "chkUpdateTopics", True)

        ' Used By is written as a formula-style quoted value, ="200", with an empty ="" when
        ' nothing uses the object. For a hyperlink, the URL column joins the target's description
        ' and URL with " - ".
        Assert.Equal({
            """Object ID"",""Object Type"",""Mark as Unused?"",""Description"",""Variant Parent Object"",""Variant Unused?"",""Used By"",""Internet URLs""",
            """100"",""Topic"",""False"",""Used"","""",""False"",""=""""200"""""",""""",
            """104"",""Topic"",""True"",""Unused"","""",""False"",""="""""""""",""""",
            """302"",""Hyperlink"",""True"",""Retired"","""",""False"",""="""""""""",""Archive - http://www.example.com/archive.html"""},
            Library.Lines("unused.csv"))
        ' Topic 100 is used, so it keeps state 1; only the two marked objects move to 3.
        Assert.Equal({"1", "3", "3"}, {Library.Item(100).@ReleaseStateId, Library.Item(104).@ReleaseStateId, Library.Item(302).@ReleaseStateId})
        Assert.Empty(Library.Item(302).<WebTargets>.Elements())
    End Sub

    <Fact>
    Public Sub AVariantIsNeverMarkedAndReportsItsParent()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)

        Session.Run("MarK Unused Objects", {105}, "txtSaveToFile", Library.File("variant.csv"), "cmbChangeToReleaseStates", 3,
                    "chkRemoveURLs", False, "chkUpdateTopics", True)

        ' 105 is not marked itself. Its row names parent 104 and reports the parent as unused.
        Assert.Equal("""105"",""Topic"",""False"",""Variant"",""104"",""True"",""="""""""""",""""", Library.Lines("variant.csv")(1))
        ' The variant's release state stays 1.
        Assert.Equal("1", Library.Item(105).@ReleaseStateId)
    End Sub

End Class
