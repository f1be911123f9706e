' Stand-in for the Alexa site data service. Part of the stubs/web stand-in program.
'
' GET /data?cli=10&url=<site>   on data.alexa.com. A sample site (Sites.vb) gets its traffic rank
'     among the sample sites: most other sites linking to it first, then most words, then by
'     name; rank 1 is the first. The answer is the XML the program reads:
'       <ALEXA VER="0.9" URL="<host>/" ...><SD><POPULARITY URL="<host>/" TEXT="<rank>"
'       SOURCE="panel"/><REACH RANK="<rank>" /></SD></ALEXA>
'     A site that is not a sample site gets the <ALEXA> element without <SD>, as an unranked
'     site did.

Imports System.Collections.Generic
Imports System.Linq
Imports System.Net
Imports System.Text.RegularExpressions

Public Module Alexa

    Sub Alexa_Routes_Init()
        AddRoute("GET", "data.alexa.com", "/data", AddressOf Alexa_Data)
    End Sub

    ' The sample sites' hosts, best ranked first.
    Function Alexa_Ranking() As List(Of String)
        Dim pages As List(Of SitePage) = Sites_Pages()
        Dim links = pages.SelectMany(Function(p) Regex.Matches(p.Html, "href=""https?://([^/"":]+)").Cast(Of Match)().Select(Function(m) New With {.From = p.Host, .To = Sites_Host(m.Groups(1).Value)})) _
            .Where(Function(l) l.From <> l.To).Distinct().ToList()
        Return pages.GroupBy(Function(p) p.Host) _
            .OrderByDescending(Function(g) links.Where(Function(l) l.To = g.Key).Select(Function(l) l.From).Distinct().Count()) _
            .ThenByDescending(Function(g) g.Sum(Function(p) Words(p.Text).Count)).ThenBy(Function(g) g.Key) _
            .Select(Function(g) g.Key).ToList()
    End Function

    Function Alexa_Data(ByVal req As WebRequestInfo) As WebAnswer
        Dim host As String = Sites_Host(Regex.Replace(If(req.Query("url"), "").Trim(), "^\w+://", "").Split("/"c)(0))
        Dim rank As Integer = Alexa_Ranking().IndexOf(host) + 1
        Dim h As String = WebUtility.HtmlEncode(host)
        Dim xml As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<ALEXA VER=""0.9"" URL=""" & h & "/"" HOME=""0"" AID=""="" IDN=""" & h & "/"">" & vbLf
        If rank > 0 Then xml &= "<SD><POPULARITY URL=""" & h & "/"" TEXT=""" & rank & """ SOURCE=""panel""/><REACH RANK=""" & rank & """ /></SD>" & vbLf
        Return WebAnswer.Text(xml & "</ALEXA>" & vbLf, "text/xml; charset=utf-8")
    End Function

End Module
