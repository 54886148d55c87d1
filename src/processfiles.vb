' Loads and saves XmlDocument instances with whitespace kept, and registers the "ns" prefix on a
' caller's XmlNamespaceManager so XPath can address the document namespace. Only the file loader
' and LoadXMLstringWithNameSpace register the prefix. Plain LoadXMLstring leaves the manager
' untouched, so queries after it must use unprefixed names.
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Data.SqlClient

Module ProcessFiles

    Public Sub LoadXMLFile(ByVal strFileName As String, ByRef oDoc As XmlDocument, ByRef nsmgr As XmlNamespaceManager)
        ' Set before Load so that whitespace text nodes survive and a later Save writes the text
        ' back unchanged.
        oDoc.PreserveWhitespace = True
        oDoc.Load(strFileName)
        SetNameSpace(nsmgr)

    End Sub

    Public Sub LoadXMLstring(ByVal strXML As String, ByRef oDoc As XmlDocument, ByRef nsmgr As XmlNamespaceManager)
        oDoc.PreserveWhitespace = True
        oDoc.LoadXml(strXML)
    End Sub

    Public Sub LoadXMLstringWithNameSpace(ByVal strXML As String, ByRef oDoc As XmlDocument, ByRef nsmgr As XmlNamespaceManager)
        oDoc.PreserveWhitespace = True
        oDoc.LoadXml(strXML)
        SetNameSpace(nsmgr)
    End Sub

    Public Sub SaveXMLFile(ByVal oDoc As XmlDocument, ByVal strOutputFile As String)
        Logs.WriteLog("Outputting XML file...")
        oDoc.Save(strOutputFile)
        Logs.WriteLog("Output complete.")
    End Sub

    ''' <summary>
    ''' Adds the mapping to the manager the caller already built from the document's NameTable.
    ''' </summary>
    Public Sub SetNameSpace(ByRef nsmgr As XmlNamespaceManager)

        nsmgr.AddNamespace("ns", "http://www.authorit.com/xml/authorit")
    End Sub

End Module
