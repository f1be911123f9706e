' Stand-in for Bing web search. Part of the stubs/web stand-in program. Results are the sample
' sites' pages (Sites.vb) that hold every word of the query.
'
' GET /search?q=<words>&first=<first>   on www.bing.com, .com.au, .ca, .co.uk. Ten results from
'     the 1-based position first (0 counts as 1), each <li class="b_algo"><h2><a href="<page
'     address>">; the page has no other links, as the program's reader takes every link.

Imports System.Collections.Generic
Imports System.Linq
Imports System.Net
Imports System.Text

Public Module Bing

    Public ReadOnly BingHosts() As String = {"www.bing.com", "www.bing.com.au", "www.bing.ca", "www.bing.co.uk"}

    Sub Bing_Routes_Init()
        For Each host As String In BingHosts
            AddRoute("GET", host, "/search", AddressOf Bing_Search)
        Next
    End Sub

    Function Bing_Search(ByVal req As WebRequestInfo) As WebAnswer
        Dim q As String = If(req.Query("q"), "")
        Dim results As List(Of SitePage) = Sites_Search(q)
        Dim sb As New StringBuilder("<!DOCTYPE html><html><head><title>" & WebUtility.HtmlEncode(q) & " - Bing</title></head><body>")
        sb.Append("<div id=""b_content""><span class=""sb_count"">" & results.Count & " results</span><ol id=""b_results"">")
        For Each p As SitePage In results.Skip(Query_Int(req, "first", 1) - 1).Take(10)
            sb.Append("<li class=""b_algo""><h2><a href=""" & p.Url & """>" & WebUtility.HtmlEncode(p.Title) & "</a></h2>")
            sb.Append("<div class=""b_caption""><cite>" & p.Url.Substring(7) & "</cite><p>" & WebUtility.HtmlEncode(Sites_Snippet(p)) & "</p></div></li>")
        Next
        If results.Count = 0 Then sb.Append("<li class=""b_no"">There are no results for " & WebUtility.HtmlEncode(q) & "</li>")
        sb.Append("</ol></div></body></html>")
        Return WebAnswer.Text(sb.ToString(), "text/html; charset=utf-8")
    End Function

End Module
