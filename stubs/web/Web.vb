' Stand-in for the outside servers the program talks to (the vendor's sign-in and ad service,
' Google, Yahoo and Bing search, Google Suggest, Alexa, and the sites found), which can't be
' had here. The program reaches it through the http_proxy setting (Mono's
' WebRequest.DefaultWebProxy reads it), so requests arrive in proxy form with absolute URLs and
' the original host is known.
'
' Usage: mono Web.exe [port [data-folder [state-file [posts-file]]]]
'   port        default 8089; listens on http://*:port/
'   data-folder default stubs/web/data next to Web.vbproj
'   state-file  optional; when given, the last sign-in day of each user is recorded there
'               and the first sign-in of a day answers Reset:Yes
'   posts-file  where the sample sites record each form post (Sites.vb); default
'               $CONTACTPRO_WEB_POSTS, else ${XDG_STATE_HOME:-$HOME/.local/state}/contactpro/web-posts.txt
'
' This file holds the listener, the request/answer types and the dispatcher. Each outside host
' gets its own handler functions in its own file (Vendor.vb, ...), registered in Routes_Init.

Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class WebRequestInfo
    Public Method As String
    ' The URL as the client asked for it (absolute in proxy form), with its own host and port.
    Public Url As Uri
    Public Host As String
    Public Path As String
    Public Query As NameValueCollection
    Public Body As String
    Public Form As NameValueCollection
    Public Headers As NameValueCollection
End Class

Public Class WebAnswer
    Public Status As Integer = 200
    Public ContentType As String = "text/plain; charset=utf-8"
    Public Body As Byte() = New Byte() {}
    Public Headers As New NameValueCollection

    Public Shared Function Text(ByVal s As String, Optional ByVal contentType As String = "text/plain; charset=utf-8") As WebAnswer
        Dim a As New WebAnswer
        a.ContentType = contentType
        a.Body = Encoding.UTF8.GetBytes(If(s, ""))
        Return a
    End Function

    Public Shared Function NotFound(ByVal req As WebRequestInfo) As WebAnswer
        Dim a As WebAnswer = Text("Not found: " & req.Url.ToString() & vbLf)
        a.Status = 404
        Return a
    End Function

    Public Shared Function FromFile(ByVal file As String, ByVal contentType As String) As WebAnswer
        Dim a As New WebAnswer
        a.ContentType = contentType
        a.Body = IO.File.ReadAllBytes(file)
        Return a
    End Function
End Class

Public Delegate Function WebHandler(ByVal req As WebRequestInfo) As WebAnswer

Public Class WebRoute
    ' Host: exact host name, case-insensitive, or "*" for any.
    ' PathPattern: exact path, or a pattern where "*" stands for one path segment and a
    ' trailing "/**" for any rest. Method: "GET", "POST", or "*" for any.
    Public Host As String
    Public PathPattern As String
    Public Method As String
    Public Handler As WebHandler

    Public Function Matches(ByVal req As WebRequestInfo) As Boolean
        If Host <> "*" AndAlso Not String.Equals(Host, req.Host, StringComparison.OrdinalIgnoreCase) Then Return False
        If Method <> "*" AndAlso Not String.Equals(Method, req.Method, StringComparison.OrdinalIgnoreCase) Then Return False
        Return PathMatches(PathPattern, req.Path)
    End Function

    Public Shared Function PathMatches(ByVal pattern As String, ByVal path As String) As Boolean
        Dim p() As String = pattern.Split("/"c)
        Dim s() As String = path.Split("/"c)
        For i As Integer = 0 To p.Length - 1
            If p(i) = "**" AndAlso i = p.Length - 1 Then Return s.Length >= p.Length - 1
            If i >= s.Length Then Return False
            If p(i) = "*" Then
                If s(i).Length = 0 Then Return False
            ElseIf Not String.Equals(p(i), s(i), StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If
        Next
        Return s.Length = p.Length
    End Function
End Class

Public Module Web

    Public DataFolder As String
    Public StateFile As String
    Public ReadOnly Routes As New List(Of WebRoute)
    Public ReadOnly StateLock As New Object
    Private ReadOnly LogLock As New Object

    Sub AddRoute(ByVal method As String, ByVal host As String, ByVal pathPattern As String, ByVal handler As WebHandler)
        Dim r As New WebRoute
        r.Method = method
        r.Host = host
        r.PathPattern = pathPattern
        r.Handler = handler
        Routes.Add(r)
    End Sub

    ' One line per outside host; handlers live in that host's file.
    Sub Routes_Init()
        Vendor_Routes_Init()
        Google_Routes_Init()
        Yahoo_Routes_Init()
        Bing_Routes_Init()
        Alexa_Routes_Init()
        Sites_Routes_Init()
    End Sub

    Function Main(ByVal args() As String) As Integer
        Dim port As Integer = 8089
        If args.Length > 0 AndAlso args(0).Length > 0 Then
            If Not Integer.TryParse(args(0), port) OrElse port < 1 OrElse port > 65535 Then
                Console.Error.WriteLine("web: bad port '" & args(0) & "'")
                Return 2
            End If
        End If
        If args.Length > 1 AndAlso args(1).Length > 0 Then
            DataFolder = IO.Path.GetFullPath(args(1))
        Else
            DataFolder = Default_DataFolder()
        End If
        If args.Length > 2 AndAlso args(2).Length > 0 Then
            StateFile = IO.Path.GetFullPath(args(2))
        End If
        PostsFile = If(args.Length > 3 AndAlso args(3).Length > 0, args(3), Environment.GetEnvironmentVariable("CONTACTPRO_WEB_POSTS"))
        If String.IsNullOrEmpty(PostsFile) Then
            Dim state As String = Environment.GetEnvironmentVariable("XDG_STATE_HOME")
            If String.IsNullOrEmpty(state) Then state = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".local", "state")
            PostsFile = IO.Path.Combine(state, "contactpro", "web-posts.txt")
        End If
        PostsFile = IO.Path.GetFullPath(PostsFile)
        If Not Directory.Exists(DataFolder) Then
            Console.Error.WriteLine("web: data folder not found: " & DataFolder)
            Return 2
        End If

        Routes_Init()

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & port & "/")
        Try
            listener.Start()
        Catch ex As Exception
            Console.Error.WriteLine("web: cannot listen on port " & port & ": " & ex.Message)
            Return 1
        End Try
        Log("listening on http://*:" & port & "/ data=" & DataFolder & If(StateFile Is Nothing, "", " state=" & StateFile) & " posts=" & PostsFile)

        While listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As Exception
                Log("listener stopped: " & ex.Message)
                Exit While
            End Try
            ThreadPool.QueueUserWorkItem(AddressOf Serve, ctx)
        End While
        Return 0
    End Function

    ' stubs/web/data beside Web.vbproj: walk up from the exe (bin/Release/net48/) to the project.
    Function Default_DataFolder() As String
        Dim d As DirectoryInfo = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing
            If File.Exists(IO.Path.Combine(d.FullName, "Web.vbproj")) Then
                Return IO.Path.Combine(d.FullName, "data")
            End If
            d = d.Parent
        End While
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
    End Function

    Sub Log(ByVal s As String)
        SyncLock LogLock
            Console.WriteLine(DateTime.Now.ToString("HH:mm:ss") & " " & s)
            Console.Out.Flush()
        End SyncLock
    End Sub

    Sub Serve(ByVal state As Object)
        Dim ctx As HttpListenerContext = CType(state, HttpListenerContext)
        Dim answer As WebAnswer = Nothing
        Dim req As WebRequestInfo = Nothing
        Try
            req = Request_Read(ctx.Request)
            answer = Dispatch(req)
        Catch ex As Exception
            answer = WebAnswer.Text("Stand-in error: " & ex.Message & vbLf)
            answer.Status = 500
        End Try
        Try
            Dim resp As HttpListenerResponse = ctx.Response
            resp.StatusCode = answer.Status
            resp.ContentType = answer.ContentType
            resp.Headers.Add("X-Stand-In", "ContactPro-Web")
            For Each k As String In answer.Headers.AllKeys
                resp.Headers.Add(k, answer.Headers(k))
            Next
            resp.ContentLength64 = answer.Body.Length
            resp.OutputStream.Write(answer.Body, 0, answer.Body.Length)
            resp.OutputStream.Close()
        Catch ex As Exception
            Log("  write failed: " & ex.Message)
        End Try
        Log(ctx.Request.HttpMethod & " " & ctx.Request.RawUrl & " HTTP/" & ctx.Request.ProtocolVersion.ToString() & " -> " & answer.Status & " (" & answer.Body.Length & " bytes)")
    End Sub

    Function Request_Read(ByVal r As HttpListenerRequest) As WebRequestInfo
        Dim req As New WebRequestInfo
        req.Method = r.HttpMethod
        ' In proxy form the request line carries the absolute URL; HttpListener's Url keeps the
        ' host but puts the listener's port in, so the original URL is taken from RawUrl.
        Dim u As Uri = Nothing
        If Not (r.RawUrl IsNot Nothing AndAlso Uri.TryCreate(r.RawUrl, UriKind.Absolute, u) AndAlso (u.Scheme = "http" OrElse u.Scheme = "https")) Then
            Dim host As String = r.Headers("Host")
            If String.IsNullOrEmpty(host) Then host = r.Url.Authority
            u = New Uri("http://" & host & r.RawUrl)
        End If
        req.Url = u
        req.Host = u.Host
        req.Path = u.AbsolutePath
        req.Query = Form_Parse(If(u.Query.StartsWith("?"), u.Query.Substring(1), u.Query))
        req.Headers = r.Headers
        req.Body = ""
        If r.HasEntityBody Then
            Dim enc As Encoding = If(r.ContentEncoding, Encoding.UTF8)
            Using sr As New StreamReader(r.InputStream, enc)
                req.Body = sr.ReadToEnd()
            End Using
        End If
        If (r.ContentType Is Nothing OrElse r.ContentType.StartsWith("application/x-www-form-urlencoded", StringComparison.OrdinalIgnoreCase)) Then
            req.Form = Form_Parse(req.Body)
        Else
            req.Form = New NameValueCollection
        End If
        Return req
    End Function

    ' Parses name=value&name=value with %xx and + decoding.
    Function Form_Parse(ByVal s As String) As NameValueCollection
        Dim nv As New NameValueCollection
        If String.IsNullOrEmpty(s) Then Return nv
        For Each pair As String In s.Split("&"c)
            If pair.Length = 0 Then Continue For
            Dim i As Integer = pair.IndexOf("="c)
            Dim k As String, v As String
            If i < 0 Then
                k = pair : v = ""
            Else
                k = pair.Substring(0, i) : v = pair.Substring(i + 1)
            End If
            nv.Add(Url_Decode(k), Url_Decode(v))
        Next
        Return nv
    End Function

    Function Url_Decode(ByVal s As String) As String
        Try
            Return Uri.UnescapeDataString(s.Replace("+", " "))
        Catch
            Return s
        End Try
    End Function

    Function Dispatch(ByVal req As WebRequestInfo) As WebAnswer
        For Each r As WebRoute In Routes
            If r.Matches(req) Then
                Dim a As WebAnswer = r.Handler(req)
                If a IsNot Nothing Then Return a
            End If
        Next
        Return WebAnswer.NotFound(req)
    End Function

    ' Helpers for handlers --------------------------------------------------------------

    Function Data_Path(ByVal ParamArray parts() As String) As String
        Return IO.Path.Combine(DataFolder, IO.Path.Combine(parts))
    End Function

    ' A name safe to use as a file name: letters, digits, '-', '_' and '.' (no leading '.').
    Function Safe_Name(ByVal s As String) As Boolean
        If String.IsNullOrEmpty(s) OrElse s.StartsWith(".") Then Return False
        For Each c As Char In s
            If Not (Char.IsLetterOrDigit(c) OrElse c = "-"c OrElse c = "_"c OrElse c = "."c) Then Return False
        Next
        Return True
    End Function

    Function Content_Type(ByVal file As String) As String
        Select Case IO.Path.GetExtension(file).ToLowerInvariant()
            Case ".html", ".htm" : Return "text/html; charset=utf-8"
            Case ".css" : Return "text/css"
            Case ".js" : Return "application/javascript"
            Case ".png" : Return "image/png"
            Case ".gif" : Return "image/gif"
            Case ".jpg", ".jpeg" : Return "image/jpeg"
            Case ".xml" : Return "text/xml; charset=utf-8"
            Case Else : Return "text/plain; charset=utf-8"
        End Select
    End Function

    ' Reads a data text file as lines, skipping blank lines and lines starting with '#'.
    Function Data_Lines(ByVal file As String) As List(Of String)
        Dim lines As New List(Of String)
        If Not IO.File.Exists(file) Then Return lines
        For Each line As String In IO.File.ReadAllLines(file)
            Dim t As String = line.Trim()
            If t.Length = 0 OrElse t.StartsWith("#") Then Continue For
            lines.Add(t)
        Next
        Return lines
    End Function

End Module
