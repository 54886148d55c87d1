' FindAndReplaceStyles parses a topic's XML and selects paragraph (p) or character (cs) elements
' whose id is the given style. An optional text test filters them. In check mode it reports the
' first hit; otherwise it rewrites the id or unwraps the cs element. It repeats the selection
' until the number of matches stops changing, then returns the whole document as text. GetStyles
' fills paragraph and character style dictionaries from the style service.
Imports System.Linq
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Linq
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports AuthorIT.API.Commands
Imports AuthorIT.API.Services
Imports AuthorIT.API.Query
Imports AuthorIT.API.Dto
Imports System.Collections.Generic
Imports AuthorIT.API.Enums

Module Styles

    Public Sub FindAndReplaceStyles(ByVal PerformReplace As Boolean, ByVal strInputTopicText As String, ByRef strOutputTopicText As String, ByVal StyleType As String, ByVal FindStyle As String, ByVal RemoveStyle As Boolean, ByVal ReplaceStyle As String, ByVal FindText As String, ByVal ExactMatch As Boolean, ByVal MatchCase As Boolean, ByRef StyleFound As Boolean, ByRef ReplaceCount As Integer)
        Try
            StyleFound = False
            ' With an empty replacement, a CHAR style is unwrapped below, while a PARA style gets
            ' an empty id.
            If RemoveStyle Then
                'if the remove style is set then set the replace style to ""
                ReplaceStyle = ""
            End If

            Logs.WriteLogDebug(3, "Inside Styles.ReplaceStyles()")
            Logs.WriteLogDebug(3, "Style Type: " & StyleType)
            Logs.WriteLogDebug(3, "Input XML: " & strInputTopicText)
            Logs.WriteLogDebug(3, "Finding Style:" & FindStyle)
            Logs.WriteLogDebug(3, "Replacing with Style: " & ReplaceStyle)
            Logs.WriteLogDebug(3, "Match Text: " & FindText)
            Logs.WriteLogDebug(3, "Exact Match: " & ExactMatch)
            Logs.WriteLogDebug(3, "Match Case: " & MatchCase)

            Dim oDoc As XmlDocument = New XmlDocument
            Dim nsmgr As XmlNamespaceManager = New XmlNamespaceManager(oDoc.NameTable)
            ' No prefix is registered, so the XPath below uses unprefixed element names.
            LoadXMLstring(strInputTopicText, oDoc, nsmgr)

            Dim strXPathParagraphs As String

            ' Only "PARA" picks paragraphs; any other value is treated as a character style.
            ' FindStyle "12" gives Text//p[@id = "12"].
            If StyleType = "PARA" Then
                strXPathParagraphs = "Text//p[@id = """ & FindStyle & """]"
            Else
                strXPathParagraphs = "Text//cs[@id = """ & FindStyle & """]"
            End If

            Logs.WriteLogDebug(2, "Find String: " & strXPathParagraphs)
            Dim TextNodes As XmlNodeList
            TextNodes = oDoc.SelectNodes(strXPathParagraphs, nsmgr)

            Dim iTotalCount As Integer
            iTotalCount = TextNodes.Count

            Logs.WriteLogDebug(3, "Processing " & iTotalCount & " items with style...")

            Dim iCount As Integer
            iCount = 1
            ReplaceCount = 0
            Dim iPrevCount As Long
            iPrevCount = -1
            Dim TextNode As XmlNode
            ' Each pass re-runs the query, and the loop stops when the count equals the previous
            ' pass. If three matches are all replaced, the count goes 3, 0, 0 and the loop exits.
            ' Nodes that fail the text test keep the count steady, which also ends the loop.
            Do Until iTotalCount = iPrevCount
                iPrevCount = iTotalCount
                iCount = 1
                For Each TextNode In TextNodes
                    Dim FoundText As Boolean
                    Logs.WriteLogDebug(12, "    TextNode.InnerText.ToString: " & TextNode.InnerText)
                    ' An empty FindText matches every node with the style.
                    If FindText <> "" Then
                        ' Exact match compares the whole InnerText: Binary is case-sensitive, and
                        ' Text treats "Note" and "note" as equal.
                        If ExactMatch Then
                            'match text exactly
                            If MatchCase Then
                                'match case exactly
                                If StrComp(TextNode.InnerText, FindText, CompareMethod.Binary) = 0 Then
                                    FoundText = True
                                Else
                                    FoundText = False
                                End If
                            Else
                                If StrComp(TextNode.InnerText, FindText, CompareMethod.Text) = 0 Then
                                    FoundText = True
                                Else
                                    FoundText = False
                                End If
                            End If
                        Else
                            'match partial text
                            If MatchCase Then
                                'match case exactly
                                If InStr(TextNode.InnerText, FindText, CompareMethod.Binary) > 0 Then
                                    FoundText = True
                                Else
                                    FoundText = False
                                End If
                            Else
                                If InStr(TextNode.InnerText, FindText, CompareMethod.Text) > 0 Then
                                    FoundText = True
                                Else
                                    FoundText = False
                                End If
                            End If

                        End If
                    Else
                        FoundText = True
                    End If

                    ' Check-only mode stops at the first hit, so this call never assigns
                    ' strOutputTopicText or ReplaceCount.
                    If FoundText = True And PerformReplace = False Then
                        Logs.WriteLogDebug(2, "Style found, but not replacing. Exiting sub.")
                        StyleFound = True
                        Exit Sub
                    End If

                    If FoundText = True Then
                        'if user is performing replace and match text was found perform replace
                        StyleFound = True
                        ' Unwraps by string-replacing the serialized `<cs id="...">…</cs>` in the
                        ' parent's InnerXml with its inner markup. This only matches when id is
                        ' the element's sole attribute. Every identical copy in that parent goes
                        ' at once but is counted once. Resetting InnerXml detaches the parent's
                        ' other listed nodes, which the next query picks up again.
                        If StyleType = "CHAR" And ReplaceStyle = "" Then
                            'if we have a char style and processing is set to remove char style...

                            Dim PrevNode As XmlNode = TextNode.ParentNode

                            If Not PrevNode Is Nothing Then
                                Dim CharStyleText As String
                                CharStyleText = TextNode.InnerXml
                                Logs.WriteLogDebug(2, "Char Style Text: " & CharStyleText)
                                Logs.WriteLogDebug(2, "PrevNode - PrevNode.InnerXML: " & PrevNode.InnerXml)
                                Dim strMatchText As String = "<cs id=""" & FindStyle & """>" & CharStyleText & "</cs>"
                                Logs.WriteLogDebug(2, "Replace Match: '" & strMatchText & "'")
                                Dim strReplaceText As String = Replace(PrevNode.InnerXml, strMatchText, CharStyleText)
                                Logs.WriteLogDebug(2, "Replace Text:                 " & strReplaceText)
                                PrevNode.InnerXml = strReplaceText
                                ReplaceCount = ReplaceCount + 1
                            Else
                                Logs.WriteLogDebug(2, "ERROR: PrevNode is NOTHING")
                            End If
                        Else
                            'if it's a para style or we have a char style that is being replaced with another style
                            TextNode.Attributes.ItemOf(0).Value = ReplaceStyle
                            ReplaceCount = ReplaceCount + 1
                        End If

                    End If
                    iCount = iCount + 1
                Next
                TextNodes = oDoc.SelectNodes(strXPathParagraphs, nsmgr)
                iTotalCount = TextNodes.Count
            Loop

            Logs.WriteLogDebug(2, ReplaceCount & " styles replaced.")
            ' Serializes the whole document, not only the changed nodes.
            strOutputTopicText = oDoc.OuterXml
            Logs.WriteLogDebug(3, "Output XML: " & strOutputTopicText)

            TextNodes = Nothing

        Catch ex As Exception
            ' Errors appear in a message box and go no further, so the caller gets back whatever
            ' output and counts were set before the failure.
            MsgBox("Plugin error: " & ex.Message, MsgBoxStyle.Exclamation, sysvars.APP_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' Both dictionaries are cleared and refilled, keyed by style Id. Dictionary.Add throws on a
    ''' repeated Id, which ends the load partway.
    ''' </summary>
    Public Sub GetStyles(ByRef styleService As AuthorIT.API.Services.Style, ByRef ParaStyles As Dictionary(Of Integer, String), ByRef CharStyles As Dictionary(Of Integer, String), ByRef TestMode As Boolean)
        ParaStyles.Clear()
        CharStyles.Clear()
        Dim paragraph_styles As IList(Of StyleInfoItem) = styleService.GetStyleList(StyleType.Para)
        Dim character_styles As IList(Of StyleInfoItem)
        Dim style As StyleInfoItem
        For Each style In paragraph_styles
            Logs.WriteLogDebug(2, "    Paragraph Style: " & style.Description & " (" & style.Id & ")")
            ParaStyles.Add(style.Id, style.Description)
        Next
        character_styles = styleService.GetStyleList(StyleType.[Char])
        For Each style In character_styles
            Logs.WriteLogDebug(2, "    Character Style: " & style.Description & " (" & style.Id & ")")
            CharStyles.Add(style.Id, style.Description)
        Next
        Logs.WriteLogDebug(1, "Finished loading styles.")
    End Sub

End Module
