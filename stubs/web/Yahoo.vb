' Stand-in for Yahoo web search. Part of the stubs/web stand-in program. Results are the sample
' sites' pages (Sites.vb) that hold every word of the query.
'
' GET /search?p=<words>&b=<first>   on search.yahoo.com, .com.au, .ca, .co.uk. Ten results from
'     the 1-based position b (0 counts as 1), each linked through Yahoo's redirector:
'     <a class="ac-algo" href="http://r.search.yahoo.com/_ylt=../RV=2/RE=<time>/RO=10/RU=<page
'     address, escaped with lower-case %3a %2f>/RK=0/RS=..-">, the markup the program's reader
'     finds by "RU=.../RK" in the body's HTML.

Imports System.Collections.Generic
Imports System.Linq
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Module Yahoo

    Public ReadOnly YahooHosts() As String = {"search.yahoo.com", "search.yahoo.com.au", "search.yahoo.ca", "search.yahoo.co.uk"}

    Sub Yahoo_Routes_Init()
        For Each host As String In YahooHosts
            AddRoute("GET", host, "/search", AddressOf Yahoo_Search)
        Next
    End Sub

    Function Yahoo_Search(ByVal req As WebRequestInfo) As WebAnswer
        Dim q As String = If(req.Query("p"), "")
        Dim results As List(Of SitePage) = Sites_Search(q)
        Dim token As String = (q.GetHashCode() And &H7FFFFFFF).ToString("x8")
        Dim time As Long = CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds)
        Dim sb As New StringBuilder("<!DOCTYPE html><html><head><title>" & WebUtility.HtmlEncode(q) & " - Yahoo Search Results</title></head><body>")
        sb.Append("<div class=""compPagination""><span>" & results.Count & " results</span></div><div id=""web""><ol>")
        Dim rank As Integer = Query_Int(req, "b", 1)
        For Each p As SitePage In results.Skip(rank - 1).Take(10)
            Dim ru As String = Regex.Replace(Uri.EscapeDataString(p.Url), "%[0-9A-F]{2}", Function(m) m.Value.ToLowerInvariant())
            sb.Append("<li><div class=""compTitle""><h3 class=""title""><a class=""ac-algo"" href=""http://r.search.yahoo.com/_ylt=" & token & "/RV=2/RE=" & time & "/RO=10/RU=" & ru & "/RK=0/RS=" & token & rank & "-"">" & WebUtility.HtmlEncode(p.Title) & "</a></h3>")
            sb.Append("<span class="" fz-ms"">" & p.Url.Substring(7) & "</span></div><p class=""lh-16"">" & WebUtility.HtmlEncode(Sites_Snippet(p)) & "</p></li>")
            rank += 1
        Next
        If results.Count = 0 Then sb.Append("<p>We did not find results for: " & WebUtility.HtmlEncode(q) & "</p>")
        sb.Append("</ol></div></body></html>")
        Return WebAnswer.Text(sb.ToString(), "text/html; charset=utf-8")
    End Function

End Module
