' Stand-in for Google web search and Google Suggest. Part of the stubs/web stand-in program.
' Results are the sample sites' pages (Sites.vb) that hold every word of the query.
'
' GET /search?q=<words>&start=<offset>   on www.google.com, .com.au, .ca, .co.uk (the program
'     asks https; the renderer stand-in asks it as http). Ten results from the 0-based offset,
'     each <li class="g"><h3 class="r"><a href="/url?url=<page address>&amp;sa=U&amp;q=..">, the
'     markup the program's reader finds by "url?url" in the body's HTML.
' GET /complete/search?output=toolbar&q=<words>   on google.com: up to ten phrases from the
'     sites that start with the words (the last may be a word's beginning), most frequent first,
'     as <toplevel><CompleteSuggestion><suggestion data="phrase"/></CompleteSuggestion>...

Imports System.Collections.Generic
Imports System.Linq
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Module Google

    Public ReadOnly GoogleHosts() As String = {"www.google.com", "www.google.com.au", "www.google.ca", "www.google.co.uk"}

    Sub Google_Routes_Init()
        For Each host As String In GoogleHosts
            AddRoute("GET", host, "/search", AddressOf Google_Search)
        Next
        AddRoute("GET", "google.com", "/complete/search", AddressOf Google_Suggest)
        AddRoute("GET", "www.google.com", "/complete/search", AddressOf Google_Suggest)
    End Sub

    Function Google_Search(ByVal req As WebRequestInfo) As WebAnswer
        Dim q As String = If(req.Query("q"), "")
        Dim results As List(Of SitePage) = Sites_Search(q)
        Dim sb As New StringBuilder("<!DOCTYPE html><html><head><title>" & WebUtility.HtmlEncode(q) & " - Google Search</title></head><body>")
        sb.Append("<div id=""resultStats"">About " & results.Count & " results</div><div id=""ires""><ol>")
        For Each p As SitePage In results.Skip(Query_Int(req, "start", 0)).Take(10)
            sb.Append("<li class=""g""><h3 class=""r""><a href=""/url?url=" & p.Url & "&amp;sa=U&amp;q=" & Uri.EscapeDataString(q) & """>" & WebUtility.HtmlEncode(p.Title) & "</a></h3>")
            sb.Append("<div class=""s""><cite>" & p.Url.Substring(7) & "</cite><br><span class=""st"">" & WebUtility.HtmlEncode(Sites_Snippet(p)) & "</span></div></li>")
        Next
        If results.Count = 0 Then sb.Append("<p>Your search - <b>" & WebUtility.HtmlEncode(q) & "</b> - did not match any documents.</p>")
        sb.Append("</ol></div></body></html>")
        Return WebAnswer.Text(sb.ToString(), "text/html; charset=utf-8")
    End Function

    Function Google_Suggest(ByVal req As WebRequestInfo) As WebAnswer
        Dim asQuery As List(Of String) = Words(If(req.Query("q"), ""))
        Dim counts As New Dictionary(Of String, Integer)
        If asQuery.Count > 0 Then
            For Each p As SitePage In Sites_Pages()
                For Each chunk As String In Regex.Split(Regex.Replace(p.Html, "<(script|style)\b.*?</\1>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase), "<[^>]*>")
                    For Each sentence As String In Regex.Split(WebUtility.HtmlDecode(chunk), "[.!?,;:|()-]")
                        Google_Suggest_Add(Words(sentence), asQuery, counts)
                    Next
                Next
            Next
        End If
        Dim sb As New StringBuilder("<?xml version=""1.0""?><toplevel>")
        For Each phrase As String In counts.OrderByDescending(Function(kv) kv.Value).ThenBy(Function(kv) kv.Key).Take(10).Select(Function(kv) kv.Key)
            sb.Append("<CompleteSuggestion><suggestion data=""" & WebUtility.HtmlEncode(phrase) & """/></CompleteSuggestion>")
        Next
        sb.Append("</toplevel>")
        Return WebAnswer.Text(sb.ToString(), "text/xml; charset=utf-8")
    End Function

    Private ReadOnly asStopWords() As String = {"a", "an", "and", "at", "by", "for", "in", "of", "on", "or", "our", "the", "to", "we", "with", "your"}

    ' Counts the phrases of a sentence that start with the query: the query's words (the last
    ' one exactly, or begun) and up to two words after, not ending on a little word.
    Sub Google_Suggest_Add(ByVal sentence As List(Of String), ByVal asQuery As List(Of String), ByVal counts As Dictionary(Of String, Integer))
        Dim n As Integer = asQuery.Count
        For i As Integer = 0 To sentence.Count - n
            Dim at As Integer = i
            If Not Enumerable.Range(0, n - 1).All(Function(j) sentence(at + j) = asQuery(j)) OrElse Not sentence(i + n - 1).StartsWith(asQuery(n - 1)) Then Continue For
            For extra As Integer = If(sentence(i + n - 1) = asQuery(n - 1), 0, 1) To Math.Min(2, sentence.Count - i - n)
                Dim phrase As String = String.Join(" ", sentence.Skip(i).Take(n + extra))
                If asStopWords.Contains(sentence(i + n + extra - 1)) Then Continue For
                counts(phrase) = If(counts.ContainsKey(phrase), counts(phrase), 0) + 1
            Next
        Next
    End Sub

End Module
