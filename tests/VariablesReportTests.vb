''' <summary>
''' Runs the Variables Report through a HostSession over an in-memory TestLibrary built from XML
''' objects, saves it via the txtSaveToFile option, and compares the CSV file's lines. One test
''' checks formatting for text, object and list variables; the other checks that repeated runs in
''' one session match.
''' </summary>
Public Class VariablesReportTests

    <Fact>
    Public Sub ReportsEachKindOfVariable()
        Dim Library As New TestLibrary(
            <Objects>
                <Style ObjectId="12" Description="Strong" StyleType="Char"/>
                <File ObjectId="400" Description="Logo"/>
                <Variable ObjectId="500" Name="ProductName" Description="Product" VariableType="Text" Value="Widget" StyleId="12" Priority="1"/>
                <Variable ObjectId="501" Name="CompanyLogo" Description="Logo" VariableType="Objects" Value="Logo" ValueObjectId="400" StyleId="-1" IsHidden="true" Priority="2"/>
                <Variable ObjectId="502" Name="Platform" Description="Platform" VariableType="ListOfValues" IsVariantCriteria="true" IsMultiSelect="true">
                    <ListOfValues><Value>Windows</Value><Value>Linux</Value></ListOfValues>
                </Variable>
            </Objects>)
        Dim Session As New HostSession(Library)

        Session.Run("Variables Report", {}, "txtSaveToFile", Library.File("variables.csv"))

        ' Style prints as description plus id, "(not inherited)" for StyleId -1 and "(none)" when
        ' absent; an object value prints as name plus ValueObjectId; a missing Priority prints 0;
        ' list values join with ", ", and rows without a list stop after ten fields.
        Assert.Equal({
            """Variable"",""Is Variant?"",""Type"",""Description"",""Default Value"",""Style"",""Is Hidden?"",""Prompt Before Publish?"",""Priority"",""Allow Multi Select?"",""List of Values""",
            """ProductName"",""False"",""Text"",""Product"",""Widget"",""Strong (12)"",""False"",""False"",""1"",""False""",
            """CompanyLogo"",""False"",""Objects"",""Logo"",""Logo (400)"",""(not inherited)"",""True"",""False"",""2"",""False""",
            """Platform"",""True"",""ListOfValues"",""Platform"","""",""(none)"",""False"",""False"",""0"",""True"",""Windows, Linux"""},
            Library.Lines("variables.csv"))
    End Sub

    <Fact>
    Public Sub ASecondTrialRunInTheSameSessionReportsAsMuchAsTheFirst()
        ' Five Text variables, Var1 to Var5, with ObjectIds 501 to 505.
        Dim Library As New TestLibrary(
            <Objects>
                <%= From i In Enumerable.Range(1, 5) Select <Variable ObjectId=<%= 500 + i %> Name=<%= "Var" & i %> VariableType="Text"/> %>
            </Objects>)
        Dim Session As New HostSession(Library)

        Session.Run("Variables Report", {}, "txtSaveToFile", Library.File("first.csv"))
        ' Reuses the same session, so anything left over from the first run must not shrink the
        ' second report.
        Session.Run("Variables Report", {}, "txtSaveToFile", Library.File("second.csv"))

        ' One header line plus one line per variable.
        Assert.Equal(6, Library.Lines("first.csv").Length)
        Assert.Equal(Library.Lines("first.csv"), Library.Lines("second.csv"))
    End Sub

End Class
