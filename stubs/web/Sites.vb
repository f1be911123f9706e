' Stand-in for the web sites the program finds and fills forms on: the sample sites in
' data/sites/<host>/ (host without "www."; both www.<host> and <host> are served). Part of the
' stubs/web stand-in program. Also the sites' search index for the engine stand-ins (Google.vb,
' Yahoo.vb, Bing.vb) and the Alexa stand-in.
'
' GET  /path            the file (a path ending in "/" is its index.html)
' POST /any/path        a form post; also a GET with a query to a path that is no file (a form
'                       sent by GET). Each is recorded as one line in the posts file,
'                         <yyyy-MM-ddTHH:mm:ss> TAB <method> TAB <url> TAB <fields, url-encoded as sent>
'                       and answered with a confirmation page listing the fields received.

Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Module Sites

    ' Where form posts are recorded (set in Main).
    Public PostsFile As String

    Public Class SitePage
        Public Host As String
        ' http://www.<host>/<path>, "/" for index.html
        Public Url As String
        Public Title As String
        Public Text As String
        Public Html As String
    End Class

    Sub Sites_Routes_Init()
        AddRoute("*", "*", "/**", AddressOf Sites_Serve)
    End Sub

    Function Sites_Host(ByVal host As String) As String
        host = host.ToLowerInvariant()
        Return If(host.StartsWith("www."), host.Substring(4), host)
    End Function

    ' Every page of every sample site, in host and path order.
    Function Sites_Pages() As List(Of SitePage)
        Dim pages As New List(Of SitePage)
        If Not Directory.Exists(Data_Path("sites")) Then Return pages
        For Each d As String In Directory.GetDirectories(Data_Path("sites")).OrderBy(Function(x) x)
            For Each f As String In Directory.GetFiles(d, "*.html", SearchOption.AllDirectories).OrderBy(Function(x) x)
                Dim rel As String = f.Substring(d.Length + 1).Replace("\", "/")
                Dim html As String = File.ReadAllText(f)
                pages.Add(New SitePage With {.Host = Path.GetFileName(d), .Html = html, .Title = Html_Title(html), .Text = Html_Text(html),
                          .Url = "http://www." & Path.GetFileName(d) & "/" & If(rel = "index.html", "", rel)})
            Next
        Next
        Return pages
    End Function

    Function Html_Title(ByVal html As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(html, "<title>(.*?)</title>", RegexOptions.Singleline Or RegexOptions.IgnoreCase).Groups(1).Value).Trim()
    End Function

    ' The body's text: tags, scripts and styles out, entities decoded, white space joined.
    Function Html_Text(ByVal html As String) As String
        Dim s As String = Regex.Replace(html, "<(head|script|style)\b.*?</\1>", " ", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        s = WebUtility.HtmlDecode(Regex.Replace(s, "<[^>]*>", " "))
        Return Regex.Replace(s, "\s+", " ").Trim()
    End Function

    Function Words(ByVal s As String) As List(Of String)
        Return Regex.Matches(s.ToLowerInvariant(), "[a-z0-9]+").Cast(Of Match)().Select(Function(m) m.Value).ToList()
    End Function

    ' The pages whose title and text hold every word of the query, most occurrences first.
    Function Sites_Search(ByVal query As String) As List(Of SitePage)
        Dim asQuery As List(Of String) = Words(query).Distinct().ToList()
        If asQuery.Count = 0 Then Return New List(Of SitePage)
        Return Sites_Pages().Select(Function(p) New With {.Page = p, .Words = Words(p.Title & " " & p.Text)}) _
            .Where(Function(x) asQuery.All(Function(w) x.Words.Contains(w))) _
            .OrderByDescending(Function(x) x.Words.Where(Function(w) asQuery.Contains(w)).Count()).ThenBy(Function(x) x.Page.Url) _
            .Select(Function(x) x.Page).ToList()
    End Function

    ' The words of a page as an engine shows them under the title.
    Function Sites_Snippet(ByVal p As SitePage) As String
        Return If(p.Text.Length > 160, p.Text.Substring(0, 160) & " ...", p.Text)
    End Function

    ' The number parameter of a search page (an offset), at least minimum.
    Function Query_Int(ByVal req As WebRequestInfo, ByVal name As String, ByVal minimum As Integer) As Integer
        Dim n As Integer
        If Not Integer.TryParse(req.Query(name), n) Then n = minimum
        Return Math.Max(n, minimum)
    End Function

    Function Sites_Serve(ByVal req As WebRequestInfo) As WebAnswer
        Dim host As String = Sites_Host(req.Host)
        Dim folder As String = Data_Path("sites", host)
        If Not Safe_Name(host) OrElse Not Directory.Exists(folder) Then Return Nothing
        Dim rel As String = Url_Decode(req.Path).TrimStart("/"c)
        If rel = "" OrElse rel.EndsWith("/") Then rel &= "index.html"
        Dim file As String = Path.Combine(folder, rel)
        Dim bFile As Boolean = rel.Split("/"c).All(Function(s) Safe_Name(s)) AndAlso IO.File.Exists(file)
        If req.Method = "POST" OrElse (req.Query.Count > 0 AndAlso Not bFile) Then Return Sites_Post(req, host)
        If Not bFile Then Return WebAnswer.NotFound(req)
        Return WebAnswer.FromFile(file, Content_Type(file))
    End Function

    ' Records the post and answers a confirmation page with the fields received.
    Function Sites_Post(ByVal req As WebRequestInfo, ByVal host As String) As WebAnswer
        Dim bPost As Boolean = req.Method = "POST"
        Dim fields As String = If(bPost, req.Body, req.Url.Query.TrimStart("?"c)).Replace(vbCr, "%0D").Replace(vbLf, "%0A")
        SyncLock StateLock
            Directory.CreateDirectory(Path.GetDirectoryName(PostsFile))
            File.AppendAllText(PostsFile, DateTime.Now.ToString("s") & vbTab & req.Method & vbTab & req.Url.AbsoluteUri & vbTab & fields & vbLf)
        End SyncLock
        Dim form As Specialized.NameValueCollection = If(bPost, req.Form, req.Query)
        Dim index As String = Data_Path("sites", host, "index.html")
        Dim site As String = If(IO.File.Exists(index), Html_Title(IO.File.ReadAllText(index)), "")
        If site = "" Then site = host
        Dim sb As New StringBuilder("<!DOCTYPE html><html><head><title>Thank you - " & WebUtility.HtmlEncode(site) & "</title></head><body>")
        sb.Append("<h1>Thank you</h1><p>Your message to " & WebUtility.HtmlEncode(site) & " has been received.</p><ul>")
        For Each k As String In form.AllKeys
            sb.Append("<li>" & WebUtility.HtmlEncode(k) & ": " & WebUtility.HtmlEncode(form(k)) & "</li>")
        Next
        sb.Append("</ul><p><a href=""/"">Home</a></p></body></html>")
        Return WebAnswer.Text(sb.ToString(), "text/html; charset=utf-8")
    End Function

End Module
