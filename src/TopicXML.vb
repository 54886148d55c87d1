' Reads and edits topic text held as an XML string, where paragraphs are p elements with an id
' attribute and embedded topics are tref elements whose id is a topic number. Each public routine
' parses the string with ProcessFiles.LoadXMLstring into a fresh XmlDocument and namespace
' manager, queries it with XPath, and works on the DOM. The editing routines write the document's
' OuterXml back into their ByRef argument and set Updated by comparing it with the string they
' were given. InsertContextIntoTopicText builds its rewritten paragraphs as markup strings through
' RegExFunctions.RegExpFindReplace and parses them back before swapping them in.
Imports System.ComponentModel
Imports System.Linq
Imports System.Net
Imports System.Xml
Imports System.Xml.XPath

Module TopicXML

    ''' <summary>
    ''' Values 1 and 2 add a new paragraph at the start or end of the text, while 3 to 5 act on the
    ''' paragraphs whose text contains FindText; the Description attributes hold display labels.
    ''' </summary>
    Public Enum TopicInsertPosition
        <Description("Before First Para")> BeforeFirstPara = 1
        <Description("After Last Para")> AfterLastPara = 2
        <Description("Find and Insert After")> FindAndInsertAfter = 3
        <Description("Find and Insert Before")> FindAndInsertBefore = 4
        <Description("Find and Replace")> FindAndReplace = 5
    End Enum

    ''' <summary>
    ''' Chooses whether ReplaceValue is used as literal text or as the id of a topic to embed
    ''' through a tref element.
    ''' </summary>
    Public Enum ContentToInsert
        <Description("Insert Text")> Text = 1
        <Description("Embed Topic")> EmbedTopic = 2
    End Enum

    ''' <summary>
    ''' TopicXML is replaced with the reserialized document, and Updated is True only when that
    ''' string differs from the one passed in.
    ''' </summary>
    Sub InsertContextIntoTopicText(ByRef TopicXML As String, ByVal InsertPosition As TopicInsertPosition, ByVal InsertContextAs As ContentToInsert, ByVal FindText As String, ByVal MatchCase As Boolean, ByVal MatchWholeWord As Boolean, ByVal ReplaceValue As String, ByVal ParaStyle As Integer, ByRef Updated As Boolean)
        Dim paras As Xml.XmlNodeList
        Dim TopicXML_Old As String = TopicXML
        Dim XMLdoc As New Xml.XmlDocument()
        Dim nsmgr As New XmlNamespaceManager(XMLdoc.NameTable)
        ProcessFiles.LoadXMLstring(TopicXML, XMLdoc, nsmgr)
        ' Below, XMLdoc.FirstChild is treated as the element that directly holds the paragraphs.
        Logs.WriteLogDebug(3, "Number of nodes in Text: " & XMLdoc.FirstChild.ChildNodes.Count)
        If InsertPosition = TopicInsertPosition.BeforeFirstPara Or InsertPosition = TopicInsertPosition.AfterLastPara Then
            ' The new paragraph's id is the ParaStyle number, so ParaStyle 3 gives <p id="3">.
            Dim NewP As Xml.XmlElement = XMLdoc.CreateElement("p")
            NewP.SetAttribute("id", CStr(ParaStyle))
            ' For an embedded topic, ReplaceValue becomes the tref id, and GetEmbeddedTopics later
            ' reads it with CInt, so it must be an integer; for text, setting InnerText escapes
            ' any markup characters.
            If InsertContextAs = ContentToInsert.EmbedTopic Then
                Dim NewTref As Xml.XmlElement = XMLdoc.CreateElement("tref")
                NewTref.SetAttribute("id", ReplaceValue)
                NewP.AppendChild(NewTref)
            Else
                NewP.InnerText = ReplaceValue
            End If
            ' On an empty root, FirstChild and LastChild would be Nothing, so the paragraph is
            ' simply appended.
            If XMLdoc.FirstChild.ChildNodes.Count > 0 Then
                If InsertPosition = TopicInsertPosition.BeforeFirstPara Then
                    Dim FirstParaNode As Xml.XmlNode
                    ' The first child node may be of any kind, so the new paragraph goes before
                    ' whatever node comes first.
                    FirstParaNode = XMLdoc.FirstChild.FirstChild
                    FirstParaNode.ParentNode.InsertBefore(NewP, FirstParaNode)
                Else
                    Dim LastParaNode As Xml.XmlNode
                    LastParaNode = XMLdoc.FirstChild.LastChild
                    LastParaNode.ParentNode.InsertAfter(NewP, LastParaNode)
                End If
            Else
                XMLdoc.FirstChild.AppendChild(NewP)
            End If
        Else
            'Insert content to before or after found Text
            Logs.WriteLogDebug(3, "Find Text: " & FindText)
            Dim findNode As String
            If MatchCase Then
                ' Selects every p below /Text whose whole string value contains FindText, so text
                ' split across child elements still matches; whole-word matching is not applied at
                ' this stage.
                findNode = "/Text//p[contains(., " & XPathLiteral(FindText) & ")]"
            Else
                ' translate lowercases the paragraph text for the comparison, and the find text is
                ' lowercased with LCase to match.
                findNode = "/Text//p[contains(translate(., 'ABCDEFGHIJKLMNOPQRSTUVWXYZ', 'abcdefghijklmnopqrstuvwxyz'), " & XPathLiteral(LCase(FindText)) & ")]"
            End If
            paras = XMLdoc.SelectNodes(findNode, nsmgr)
            Logs.WriteLogDebug(3, "Found matching paras: " & paras.Count)

            'Create replacement text
            Dim ReplaceText As String
            If InsertContextAs = ContentToInsert.EmbedTopic Then
                ' ReplaceText is spliced into a markup string, so a tref is written as raw markup,
                ' while plain text is HTML-encoded: "a<b" becomes "a&lt;b" and parses back to the
                ' literal character.
                ReplaceText = "<tref id=" & Chr(34) & ReplaceValue & Chr(34) & " />"
            Else
                ReplaceText = WebUtility.HtmlEncode(ReplaceValue)
            End If
            Logs.WriteLogDebug(3, "Replace String: " & ReplaceText)
            ' The find text is encoded the same way as each segment, so "R&D" is searched for as
            ' "R&amp;D" inside the encoded segment text.
            Dim FindTextEncoded As String = WebUtility.HtmlEncode(FindText)

            'perform insert/replace
            If paras.Count > 0 Then
                For Each ThisParaNode As Xml.XmlNode In paras
                    Logs.WriteLogDebug(3, "ThisParaNode.OuterXML: " & ThisParaNode.OuterXml)
                    'Loop through lower levels - child nodes will be text, cs tags.
                    Dim ReplacementOuterXML As String = ""
                    Logs.WriteLogDebug(3, "----")
                    ' Each child is reduced to its InnerText. Only that text and, for cs, its id
                    ' are passed on, so other markup inside a segment is not carried over. The
                    ' text and the find text are HTML-encoded alike, as ReplaceText is, so that the
                    ' rebuilt paragraph parses.
                    For Each ThisParaNodeTextSegment As Xml.XmlNode In ThisParaNode.ChildNodes
                        Logs.WriteLogDebug(3, "ThisParaNodeTextSegment.InnerText: " & ThisParaNodeTextSegment.InnerText)
                        Logs.WriteLogDebug(3, "Name: " & ThisParaNodeTextSegment.Name)
                        If ThisParaNodeTextSegment.Name = "cs" Then
                            ' A cs segment passes its id to RegExpFindReplace as an integer, and
                            ' CInt throws if that id is not numeric; any other node passes 0.
                            ReplacementOuterXML &= RegExFunctions.RegExpFindReplace(WebUtility.HtmlEncode(ThisParaNodeTextSegment.InnerText), InsertContextAs, InsertPosition, CInt(ThisParaNodeTextSegment.Attributes("id").Value), FindTextEncoded, ReplaceText, MatchCase, MatchWholeWord)
                        Else
                            ReplacementOuterXML &= RegExFunctions.RegExpFindReplace(WebUtility.HtmlEncode(ThisParaNodeTextSegment.InnerText), InsertContextAs, InsertPosition, 0, FindTextEncoded, ReplaceText, MatchCase, MatchWholeWord)
                        End If
                    Next
                    ' Only the id attribute of the original paragraph is carried over into the
                    ' rebuilt element.
                    ReplacementOuterXML = "<p id=" & Chr(34) & ThisParaNode.Attributes("id").Value & Chr(34) & ">" & ReplacementOuterXML & "</p>"
                    Logs.WriteLogDebug(3, "ReplacementOuterXML: " & ReplacementOuterXML)
                    Dim ReplacementXMLDoc As New Xml.XmlDocument
                    ' LoadXml throws if the joined string is not well-formed, for example when a
                    ' tref ReplaceValue contains a double quote.
                    ReplacementXMLDoc.LoadXml(ReplacementOuterXML)
                    For Each ThisReplacementXMLNode As Xml.XmlNode In ReplacementXMLDoc.ChildNodes
                        Logs.WriteLogDebug(3, "   ThisReplacementXMLNode.OuterXml: " & ThisReplacementXMLNode.OuterXml)
                        ' The content is copied into an element created by XMLdoc, because a node
                        ' from ReplacementXMLDoc cannot be inserted into another document; setting
                        ' InnerXml reparses that markup.
                        Dim NewP As Xml.XmlElement = XMLdoc.CreateElement("p")
                        NewP.SetAttribute("id", ThisReplacementXMLNode.Attributes("id").Value)
                        NewP.InnerXml = ThisReplacementXMLNode.InnerXml
                        ' The new paragraph is placed directly after the old one, which is then
                        ' removed so that the new one takes its position.
                        ThisParaNode.ParentNode.InsertAfter(NewP, ThisParaNode)
                    Next
                    ThisParaNode.ParentNode.RemoveChild(ThisParaNode)
                    Logs.WriteLogDebug(3, "ThisParaNode.OuterXml: " & ThisParaNode.OuterXml)

                Next
            End If

        End If

        TopicXML = XMLdoc.OuterXml
        Logs.WriteLogDebug(2, "Before: " & TopicXML_Old)
        Logs.WriteLogDebug(2, " After: " & TopicXML)
        Updated = (TopicXML <> TopicXML_Old)
        paras = Nothing
        XMLdoc = Nothing
        nsmgr = Nothing
    End Sub

    ''' <summary>
    ''' The text as an XPath string literal. XPath has no escape, so an apostrophe is joined in
    ''' with concat.
    ''' </summary>
    Private Function XPathLiteral(ByVal Text As String) As String
        If Not Text.Contains("'") Then Return "'" & Text & "'"
        ' For O'Brien this returns concat('O', "'", 'Brien'), because an XPath literal cannot
        ' contain its own quote character.
        Return "concat('" & Text.Replace("'", "', ""'"", '") & "')"
    End Function

    ''' <summary>
    ''' EmbeddedTopics is replaced by a new list on each call and holds the id of every tref in
    ''' document order, duplicates included; a tref without a numeric id attribute makes the loop
    ''' throw.
    ''' </summary>
    Sub GetEmbeddedTopics(ByRef TopicTextXML As String, ByRef EmbeddedTopics As List(Of Integer))
        Dim XMLdoc As New Xml.XmlDocument()
        Dim nsmgr As New XmlNamespaceManager(XMLdoc.NameTable)
        EmbeddedTopics = New List(Of Integer)

        ProcessFiles.LoadXMLstring(TopicTextXML, XMLdoc, nsmgr)

        Dim TrefChildNode As String = "//tref"
        Dim TrefNodes As Xml.XmlNodeList
        TrefNodes = XMLdoc.SelectNodes(TrefChildNode, nsmgr)
        If TrefNodes.Count > 0 Then
            For Each ThisTref As Xml.XmlNode In TrefNodes
                EmbeddedTopics.Add(CInt(ThisTref.Attributes("id").InnerText))
                Logs.WriteLogDebug(2, "    Embedded Topic: " & ThisTref.Attributes("id").InnerText)
            Next
        End If

        TrefNodes = Nothing
        XMLdoc = Nothing
        nsmgr = Nothing

    End Sub

    ''' <summary>
    ''' Only the first p in document order is changed; when no p exists, the document is only
    ''' reserialized.
    ''' </summary>
    Sub UpdateTopicText(ByRef ObjectXML As String, ByVal NewText As String, ByRef Updated As Boolean)
        Dim ParaNode As Xml.XmlNode
        Dim ObjectXML_Old As String = ObjectXML
        Dim XMLdoc As New Xml.XmlDocument()
        Dim nsmgr As New XmlNamespaceManager(XMLdoc.NameTable)

        ProcessFiles.LoadXMLstring(ObjectXML, XMLdoc, nsmgr)

        'There is only one paragraph in the XML, but this will bring back only the child node!
        Dim AllTopicsChildNode As String = "//p"
        Dim ParaNodes As Xml.XmlNodeList
        ParaNodes = XMLdoc.SelectNodes(AllTopicsChildNode, nsmgr)
        If ParaNodes.Count > 0 Then
            ParaNode = ParaNodes.Item(0)
            ' When the paragraph starts with an href element, only that element's text is
            ' replaced, so the link element itself is kept.
            If ParaNode.FirstChild IsNot Nothing AndAlso ParaNode.FirstChild.Name = "href" Then
                ParaNode.FirstChild.InnerText = NewText
            Else
                ' Setting InnerText replaces all child markup of the paragraph with a single
                ' escaped text node.
                ParaNode.InnerText = NewText
            End If
        End If

        ObjectXML = XMLdoc.OuterXml
        Logs.WriteLogDebug(2, "Before: " & ObjectXML_Old)
        Logs.WriteLogDebug(2, " After: " & ObjectXML)
        Updated = (ObjectXML <> ObjectXML_Old)

        ParaNodes = Nothing
        ParaNode = Nothing
        XMLdoc = Nothing
        nsmgr = Nothing

    End Sub

    ''' <summary>
    ''' Returns the InnerText of the first p in document order, including the text of any nested
    ''' elements, or an empty string when there is none; ObjectXML is not modified.
    ''' </summary>
    Function GetTopicFirstPara(ByRef ObjectXML As String) As String
        Dim XMLdoc As New Xml.XmlDocument()
        Dim nsmgr As New XmlNamespaceManager(XMLdoc.NameTable)
        ProcessFiles.LoadXMLstring(ObjectXML, XMLdoc, nsmgr)

        Dim AllTopicsChildNode As String = "//p"
        Dim ParaNodes As Xml.XmlNodeList
        ParaNodes = XMLdoc.SelectNodes(AllTopicsChildNode, nsmgr)
        If ParaNodes.Count > 0 Then
            GetTopicFirstPara = ParaNodes(0).InnerText
        Else
            GetTopicFirstPara = ""
        End If

        ParaNodes = Nothing
        XMLdoc = Nothing
        nsmgr = Nothing

    End Function

    ''' <summary>
    ''' Returns True when any p markup contains "&lt;tref" or the document has any table element,
    ''' and fills TopicXMLAsList with the paragraphs.
    ''' </summary>
    Function TopicXMLContainsTalbleOrET(ByRef ObjectXML As String, ByRef TopicXMLAsList As List(Of String)) As Boolean
        Dim XMLdoc As New Xml.XmlDocument()
        Dim nsmgr As New XmlNamespaceManager(XMLdoc.NameTable)
        ProcessFiles.LoadXMLstring(ObjectXML, XMLdoc, nsmgr)

        Dim AllTopicsChildNode As String = "//p"
        Dim ParaNodes As Xml.XmlNodeList
        ParaNodes = XMLdoc.SelectNodes(AllTopicsChildNode, nsmgr)

        TopicXMLContainsTalbleOrET = False

        TopicXMLAsList = New List(Of String)

        Dim ThisPara As Xml.XmlNode
        If ParaNodes.Count = 1 Then
            ThisPara = ParaNodes(0)
            ' A single paragraph is listed by its InnerXml, without the p tags, whereas several
            ' are each listed by their OuterXml; with no paragraphs the list stays empty.
            TopicXMLAsList.Add(ThisPara.InnerXml)
            If InStr(ThisPara.InnerXml, "<tref") > 0 Then
                TopicXMLContainsTalbleOrET = True
            End If
        ElseIf ParaNodes.Count > 0 Then
            For i = 0 To ParaNodes.Count - 1
                ThisPara = ParaNodes(i)
                TopicXMLAsList.Add(ThisPara.OuterXml)
                If InStr(ThisPara.OuterXml, "<tref") > 0 Then
                    TopicXMLContainsTalbleOrET = True
                End If
            Next
        End If

        AllTopicsChildNode = "//table"
        ' ParaNodes is reused here to hold the table elements.
        ParaNodes = XMLdoc.SelectNodes(AllTopicsChildNode, nsmgr)
        If ParaNodes.Count > 0 Then
            TopicXMLContainsTalbleOrET = True
        End If

        ParaNodes = Nothing
        ThisPara = Nothing
        XMLdoc = Nothing
        nsmgr = Nothing

    End Function

End Module
