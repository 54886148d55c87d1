Imports System.Linq
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Module RegExFunctions

    ''' <summary>
    ''' When UseRegEx is False the text comes back unchanged and MatchFound is not set. The pattern
    ''' is built on every call, and an invalid pattern throws. The result is trimmed even when
    ''' nothing matched.
    ''' </summary>
    Public Function GetRegExpResult(ByVal UseRegEx As Boolean, ByVal OriginalText As String, ByVal RegExFind As String, ByVal RegExReplace As String, ByRef MatchFound As Boolean) As String
        If UseRegEx = True Then
            'if user is using RegEx for find & replace
            'build Regex pattern
            Dim oRegEx As Regex = New Regex(RegExFind)
            MatchFound = oRegEx.Matches(OriginalText).Count > 0
            GetRegExpResult = oRegEx.Replace(OriginalText, RegExReplace).Trim
        Else
            GetRegExpResult = OriginalText
        End If
    End Function

    Public Function RegExpFindReplace(ByVal OutterXML As String, ByVal InsertContextAs As TopicXML.ContentToInsert, ByVal InsertPosition As TopicXML.TopicInsertPosition, ByVal CharStyleID As Integer, ByVal RegExFind As String, ByVal RegExReplace As String, ByVal MatchCase As Boolean, ByVal MatchWholeWord As Boolean) As String
        ' The find text is escaped, so it matches literally, and it is wrapped as group 1 so that
        ' $1 can reinsert it. For example, "a.b" becomes "(a\.b)".
        Dim strRegExFind As String = "(" & Regex.Escape(RegExFind) & ")"
        Dim strReplaceWith As String = RegExReplace
        ' For the insert modes the found text is kept through $1; otherwise it is replaced.
        If InsertPosition = TopicXML.TopicInsertPosition.FindAndInsertBefore Then
            'if user selects to insert returned text before found value
            strReplaceWith = strReplaceWith & "$1"
        ElseIf InsertPosition = TopicXML.TopicInsertPosition.FindAndInsertAfter Then
            ' ${1}, as "$1" followed by a digit would name another group.
            strReplaceWith = "${1}" & strReplaceWith
        End If

        ' With EmbedTopic and a character style, the current cs is closed before the inserted
        ' content and reopened after it. The wrap added below balances these tags: id 5 around "x"
        ' gives "</cs>x<cs id="5">".
        If CharStyleID > 0 And InsertContextAs = TopicXML.ContentToInsert.EmbedTopic Then
            'if user selects to embed topic with character style
            strReplaceWith = "</cs>" & strReplaceWith & "<cs id=""" & CharStyleID & """>"
        End If

        If MatchWholeWord Then
            ' The boundaries sit outside the group. If the find text starts or ends with a
            ' non-word character, \b may prevent a match.
            strRegExFind = "\b" & strRegExFind & "\b"
        End If

        Logs.WriteLogDebug(3, "OriginalText: " & OutterXML)
        Logs.WriteLogDebug(3, "RegEx: " & strRegExFind)
        Logs.WriteLogDebug(3, "RegExReplacement: " & strReplaceWith)

        ' RegExReplace is not escaped, so $ sequences in it act as substitutions.
        If MatchCase = True Then
            'if user selects to match text exactly
            RegExpFindReplace = Regex.Replace(OutterXML, strRegExFind, strReplaceWith)
        Else
            RegExpFindReplace = Regex.Replace(OutterXML, strRegExFind, strReplaceWith, RegexOptions.IgnoreCase)
        End If

        ' A cs segment is wrapped again whatever the content, so that its text keeps the style.
        If CharStyleID > 0 Then
            RegExpFindReplace = "<cs id=""" & CharStyleID & """>" & RegExpFindReplace & "</cs>"
        End If

        Logs.WriteLogDebug(3, "RegExpFindReplace Results: " & RegExpFindReplace)

    End Function

    Public Function GetNewHeading(ByVal UseRegEx As Boolean, ByVal OriginalText As String, ByVal RegExFind As String, ByVal RegExReplace As String, ByVal PrefixText As String, ByVal SuffixText As String) As String
        ' The match flag is not returned to the caller.
        GetNewHeading = PrefixText & GetRegExpResult(UseRegEx, OriginalText, RegExFind, RegExReplace, Nothing) & SuffixText

    End Function

End Module
