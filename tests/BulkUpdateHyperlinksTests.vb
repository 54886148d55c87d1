''' <summary>
''' Tests Bulk Update Hyperlinks, which rewrites the URLs of hyperlink web targets: by regular
''' expression, by plain substring, or by whole-URL pairs read from a terms file. Each run writes a
''' CSV report with one row per web target, old URL beside new. Only with chkUpdateTopics set does
''' the library change. The last test edits the library file between two whole-library runs. It
''' checks that answering Yes to the cached-data prompt reloads the library, so the second run works
''' on the edited URL.
''' </summary>
Public Class BulkUpdateHyperlinksTests

    Private Shared ReadOnly Objects As XElement =
        <Objects>
            <Hyperlink ObjectId="300" Description="Site">
                <WebTargets><WebTarget Description="Home" Url="http://www.example.com/old/index.html"/></WebTargets>
            </Hyperlink>
            <Hyperlink ObjectId="301" Description="Requirements">
                <WebTargets>
                    <WebTarget Description="Online" Url="http://www.example.com/old/req.html"/>
                    <WebTarget Description="Mirror" Url="http://mirror.example.com/old/req.html"/>
                </WebTargets>
            </Hyperlink>
        </Objects>

    Private Shared Function Urls(ByVal Library As TestLibrary, ByVal ObjectId As Integer) As IEnumerable(Of String)
        ' URLs of a hyperlink's web targets, in document order.
        Return Library.Item(ObjectId).<WebTargets>.<WebTarget>.Select(Function(t) t.@Url)
    End Function

    <Fact>
    Public Sub UpdatesTheUrlsThatTheRegularExpressionMatches()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)

        ' The group captures the host label, and $1 puts it back, so both www and mirror keep
        ' their hosts. Every target of hyperlink 301 is rewritten, not only the first.
        Session.Run("Bulk Update Hyperlinks", {300, 301}, "rdoProcessSelectedObjects", True, "chkExactMatch", False, "chkUseRegEx", True,
                    "txtFindText", "^http://(\w+)\.example\.com/old/", "txtReplaceText", "https://$1.example.com/new/",
                    "txtSaveToFile", Library.File("links.csv"), "chkUpdateTopics", True)

        Dim Report = Library.Lines("links.csv")
        Assert.Equal("""Processing objects from: SelectedObjects""", Report(0))
        ' Only the last four lines are checked: the column header and one row per web target.
        ' Hyperlink 301 has two targets, so it gives two rows.
        Assert.Equal({
            """Hyperlink Object ID"",""Description"",""Current URL"",""New URL""",
            """300"",""Site"",""http://www.example.com/old/index.html"",""https://www.example.com/new/index.html""",
            """301"",""Requirements"",""http://www.example.com/old/req.html"",""https://www.example.com/new/req.html""",
            """301"",""Requirements"",""http://mirror.example.com/old/req.html"",""https://mirror.example.com/new/req.html"""},
            Report.Skip(Report.Length - 4))
        Assert.Equal({"https://www.example.com/new/index.html"}, Urls(Library, 300))
        Assert.Equal({"https://www.example.com/new/req.html", "https://mirror.example.com/new/req.html"}, Urls(Library, 301))
    End Sub

    <Fact>
    Public Sub MatchesWholeUrlsFromATermsFileOrReplacesSubstrings()
        Dim Library As New TestLibrary(Objects)
        ' Each line is a find,replace pair. The single-field line is passed over without stopping
        ' the run.
        IO.File.WriteAllLines(Library.File("terms.csv"), {"http://www.example.com/old/req.html,http://www.example.com/req.html", "only-one-field"})
        Dim Session As New HostSession(Library)

        Session.Run("Bulk Update Hyperlinks", {300, 301}, "rdoProcessSelectedObjects", True, "chkExactMatch", True, "chkFindAndReplaceFromFile", True,
                    "txtFindAndReplaceFromFile", Library.File("terms.csv"), "txtSaveToFile", Library.File("exact.csv"), "chkUpdateTopics", True)
        ' With exact match, only a URL equal to a whole find entry changes. The mirror URL and
        ' hyperlink 300 keep theirs.
        Assert.Equal({"http://www.example.com/req.html", "http://mirror.example.com/old/req.html"}, Urls(Library, 301))
        Assert.Equal({"http://www.example.com/old/index.html"}, Urls(Library, 300))

        ' A plain substring replace changes every "o": example.com becomes example.c0m and old
        ' becomes 0ld. chkUpdateTopics is off, so only the report shows it.
        Session.Run("Bulk Update Hyperlinks", {300}, "rdoProcessSelectedObjects", True, "chkExactMatch", False, "chkUseRegEx", False,
                    "txtFindText", "o", "txtReplaceText", "0", "txtSaveToFile", Library.File("plain.csv"), "chkUpdateTopics", False)
        Assert.Equal("""300"",""Site"",""http://www.example.com/old/index.html"",""http://www.example.c0m/0ld/index.html""", Library.Lines("plain.csv").Last())
        Assert.Equal({"http://www.example.com/old/index.html"}, Urls(Library, 300))
    End Sub

    <Fact>
    Public Sub YesToTheRefreshPromptLoadsTheEntireLibraryAgain()
        Dim Library As New TestLibrary(Objects)
        Dim Session As New HostSession(Library)
        Session.Run("Bulk Update Hyperlinks", {}, "rdoProcessEntireLibrary", True, "chkExactMatch", False, "chkUseRegEx", False,
                    "txtFindText", "old", "txtReplaceText", "new", "txtSaveToFile", Library.File("first.csv"), "chkUpdateTopics", False)
        ' Another user changes hyperlink 300 between the runs.
        Dim Changed = XElement.Load(Library.FileName)
        ' The first hyperlink in the file is 300, and its single target is given a new URL on
        ' disk.
        Changed.<Objects>.<Hyperlink>.First().<WebTargets>.<WebTarget>.Single().@Url = "http://www.example.com/changed.html"
        Changed.Save(Library.FileName)

        Session.Run("Bulk Update Hyperlinks", {}, "rdoProcessEntireLibrary", True, "chkExactMatch", False, "chkUseRegEx", False,
                    "txtFindText", "changed", "txtReplaceText", "renamed", "txtSaveToFile", Library.File("second.csv"), "chkUpdateTopics", True)

        ' The harness answers Yes to the prompt about cached object data. The second run therefore
        ' reads the edited URL rather than the one loaded by the first run.
        Assert.Contains(Session.Messages, Function(m) m.StartsWith("The object data has been cached"))
        Assert.Equal("""300"",""Site"",""http://www.example.com/changed.html"",""http://www.example.com/renamed.html""", Library.Lines("second.csv").Last())
        Assert.Equal({"http://www.example.com/renamed.html"}, Urls(Library, 300))
    End Sub

End Class
