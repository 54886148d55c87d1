Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Xml

Module AITObjectXML

    Public Sub GetMediaObject(ByRef ObjectXML As String, ByRef SectionStart As Integer, ByRef HTMLTemplate As String, ByVal AdditionalFiles As List(Of String))
        'get the document XML
        Dim xmlDoc As New XmlDocument()
        Dim qm As New XmlNamespaceManager(xmlDoc.NameTable)
        ' The queries below use the ns prefix, so qm must map it or SelectNodes throws.
        ProcessFiles.LoadXMLstringWithNameSpace(ObjectXML, xmlDoc, qm)
        'Get Web Template Name
        Dim SelectString As String = "//ns:Objects//ns:Media//ns:WebTemplate"
        Dim SelectNode As XmlNodeList = xmlDoc.SelectNodes(SelectString, qm)
        ' With no WebTemplate node, the template name is set to an empty string.
        If SelectNode.Count > 0 Then
            'there is a web template add the name of the template
            HTMLTemplate = SelectNode(0).InnerText
        Else
            HTMLTemplate = ""
        End If

        'PrintSectionStart
        SelectString = "//ns:Objects//ns:Media//ns:PrintSectionStart"
        SelectNode = xmlDoc.SelectNodes(SelectString, qm)
        ' Only the first match is used. Its text is converted to Integer, so non-numeric text
        ' throws.
        If SelectNode.Count > 0 Then
            'there is a print section start
            SectionStart = SelectNode(0).InnerText
        Else
            SectionStart = 0
        End If

        'Get Additional Files list
        SelectString = "//ns:Objects//ns:Media//ns:WebAdditionalFiles//ns:AdditionalFile"
        SelectNode = xmlDoc.SelectNodes(SelectString, qm)
        If SelectNode.Count > 0 Then
            'loop thru the files and add them to the list
            For Each onenode As XmlNode In SelectNode
                ' Files are appended to the caller's list, so any entries already in it are kept.
                AdditionalFiles.Add(onenode.InnerText)
            Next
        End If

        'tidy up
        SelectNode = Nothing
        xmlDoc = Nothing
        qm = Nothing
    End Sub

    Public Sub PublishingProfileConfig(ByRef ObjectXML As String, ByRef PublishingFormat As Integer, ByRef OverrideTemplate As String, ByRef ObjectReplacements As Dictionary(Of Long, Long))
        'get the document XML
        Dim xmlDoc As New XmlDocument()
        Dim qm As New XmlNamespaceManager(xmlDoc.NameTable)
        ProcessFiles.LoadXMLstringWithNameSpace(ObjectXML, xmlDoc, qm)
        'Get Publishing Format
        Dim SelectString As String = "//ns:Objects//ns:PublishProfile//ns:PublishFormat"
        Dim SelectNode As XmlNodeList = xmlDoc.SelectNodes(SelectString, qm)
        If SelectNode.Count > 0 Then
            ' InnerText is converted to Integer implicitly, so non-numeric text throws. A missing
            ' node gives 0.
            PublishingFormat = SelectNode(0).InnerText
        Else
            PublishingFormat = 0
        End If

        'Get any object replacements
        SelectString = "//ns:Objects//ns:PublishProfile//ns:ObjectReplacements//ns:ObjectReplacement"
        SelectNode = xmlDoc.SelectNodes(SelectString, qm)
        If SelectNode.Count > 0 Then
            ' Each replacement takes its first child as the key and its second as the value, both
            ' converted to Long. A repeated key throws, because Dictionary.Add rejects duplicates.
            For Each onenode As XmlNode In SelectNode
                'loop thru the children and add the replacement details
                ObjectReplacements.Add(onenode.ChildNodes(0).InnerText, onenode.ChildNodes(1).InnerText)
            Next
        End If

        'Get Override Template
        SelectString = "//ns:Objects//ns:PublishProfile//ns:TemplateLocation"
        SelectNode = xmlDoc.SelectNodes(SelectString, qm)
        If SelectNode.Count > 0 Then
            'there is a publishing profile - overridetemplate
            OverrideTemplate = SelectNode(0).InnerText
        Else
            OverrideTemplate = ""
        End If

        'tidy up
        SelectNode = Nothing
        xmlDoc = Nothing
        qm = Nothing
    End Sub

End Module
