' Formats every regex match in a text through a template and joins the results. template_Replace
' first swaps template escapes other than \n and \t for numbered {#k#} markers, so group
' substitution cannot disturb them. RegExgetString restores those escapes verbatim once all
' matches are joined.
Imports System
Imports Microsoft.VisualBasic
Imports System.Text.RegularExpressions
Module m_RegEx
    Public Function RegExgetString(文本内容 As String, 正则表达式 As String, 排版格式 As String, Optional ByVal sRegexOptions As RegexOptions = RegexOptions.None) As String
        Dim i As Integer
        Dim regExMatch As Match
        Dim regExMatches As MatchCollection
        Dim List As New ListBox
        Dim strtmp As String
        Dim strfrom As String  '处理部分
        Dim strresult As String = ""
        strfrom = template_Replace(排版格式, List)
        ' \n and \t are literal two-character sequences in the template, turned here into CR LF
        ' and a tab.
        strfrom = Replace(strfrom, "\n", Chr(13) + Chr(10))
        strfrom = Replace(strfrom, "\t", Chr(9))
        regExMatches = Regex.Matches(文本内容, 正则表达式, sRegexOptions)
        For Each regExMatch In regExMatches
            strtmp = strfrom
            For i = 1 To regExMatch.Groups.Count - 1
                If regExMatch.Groups(i).ToString <> "" Then
                    ' A bracketed part such as "[Name: $1]" loses its brackets when group 1 has
                    ' text and is dropped when the group is empty. The non-digit lookahead keeps
                    ' $1 from matching $10. A "$" in the group's text is doubled so it stays text.
                    strtmp = Regex.Replace(strtmp, "\[(.*?)\$" & CStr(i) & "(?=[^\d])(.*?)\]|\$" & CStr(i) & "(?=[^\d])|\$" & CStr(i) & "$", "${1}" & regExMatch.Groups(i).ToString.Replace("$", "$$") & "$2", RegexOptions.IgnoreCase)
                Else
                    strtmp = Regex.Replace(strtmp, "\[(.*?)\$" & CStr(i) & "(?=[^\d])(.*?)\]|\$" & CStr(i) & "(?=[^\d])|\$" & CStr(i) & "$", "", RegexOptions.IgnoreCase)
                End If
            Next
            ' $0 is filled in last, after the numbered groups, with the whole match text.
            strtmp = Replace(strtmp, "$0", regExMatch.Value)
            strresult = strresult + strtmp
        Next
        ' Template "a\:b$1" becomes "a{#1#}b$1". With group 1 = "x", a match gives "a{#1#}bx", and
        ' this loop restores "a\:bx".
        For i = 1 To List.Items.Count
            strresult = Replace(strresult, "{#" + CStr(i) + "#}", CStr(List.Items(i - 1)))
        Next
        RegExgetString = strresult
        List = Nothing
        regExMatches = Nothing
        regExMatch = Nothing
    End Function


    Private Function template_Replace(Str As String, List As ListBox) As String
        ' A backslash followed by any character except n or t counts as one escape.
        Dim Matches As MatchCollection = Regex.Matches(Str, "\\([^nt])")
        Dim Match As Match
        For Each Match In Matches
            List.Items.Add(Match.Groups(0).ToString)
            Str = Replace(Str, Match.Value, "{#" + CStr(List.Items.Count) + "#}")
        Next
        template_Replace = Str
    End Function
End Module
