''' <summary>
''' Tests the two external-file reports against three file objects whose tabs name files in a
''' Graphics folder beside the library file. Only logo.png, diagram.png and template.png are
''' created, as empty files. Diagram's web tab therefore names a file that does not exist.
''' </summary>
Public Class FileReportTests

    ''' <summary>Three files in the library's Graphics folder and the file objects that name them.</summary>
    Private Shared Function GraphicsLibrary() As TestLibrary
        ' 400 has only a print tab. 401 has print and web tabs, and its web file diagram-web.png
        ' is never created. 402 is a template with only a web tab.
        Dim Library As New TestLibrary(
            <Objects>
                <File ObjectId="400" Description="Logo" PrintSourceType="RelativePath" PrintDirectory="Graphics" PrintFileName="logo.png"/>
                <File ObjectId="401" Description="Diagram" PrintSourceType="RelativePath" PrintDirectory="Graphics" PrintFileName="diagram.png"
                    WebSourceType="RelativePath" WebDirectory="Graphics" WebFileName="diagram-web.png"/>
                <File ObjectId="402" Description="Template" IsTemplate="true" WebSourceType="RelativePath" WebDirectory="Graphics" WebFileName="template.png"/>
            </Objects>)
        Directory.CreateDirectory(Library.File("Graphics"))
        For Each Name In {"logo.png", "diagram.png", "template.png"}
            IO.File.WriteAllText(Path.Combine(Library.File("Graphics"), Name), "")
        Next
        Return Library
    End Function

    <Fact>
    Public Sub ReportsTheTabsWhoseFileIsMissing()
        Dim Library = GraphicsLibrary()
        Dim Session As New HostSession(Library)

        Session.Run("File Objects With Missing External Files", {}, "txtSaveToFile", Library.File("missing.csv"))

        ' Only 401's Web tab is reported; every other tab names a file that exists.
        Assert.Equal({"""Object ID"",""Output Tab"",""Folder"",""File""", """401"",""Web"",""Graphics"",""diagram-web.png"""}, Library.Lines("missing.csv"))
    End Sub

    <Fact>
    Public Sub ReportsWhichExternalFilesTheFileObjectsUse()
        Dim Library = GraphicsLibrary()
        Dim Session As New HostSession(Library)

        Session.Run("External Files Not Being Used by File Objects", {}, "txtGraphicsSubFolder", "Graphics", "txtSaveToFile", Library.File("used.csv"))

        Dim Report = Library.Lines("used.csv")
        Assert.Equal("""Folder"",""File"",""Used in Author-it?"",""Object IDs""", Report(0))
        ' template.png exists but is named only by template 402, and the report marks it "No" with
        ' no ids. The rows are sorted before comparing, so their order does not matter.
        Assert.Equal({
            """Graphics"",""diagram.png"",""Yes"",""401""",
            """Graphics"",""logo.png"",""Yes"",""400""",
            """Graphics"",""template.png"",""No"","""""}, Report.Skip(1).OrderBy(Function(l) l))
    End Sub

End Class
