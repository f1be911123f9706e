' Stand-in for the vendor's servers (sign-in at www.vendor-site.example, ad service at
' www.vendor.example), which can't be had here. Part of the stubs/web stand-in program.
'
' Sign-in answers come from data/users.txt, lines  username;password;accounttype[;triallimit[;reset]]
' Only unpaid account types (Trial, Trial-Off) are accepted; other lines are ignored.
' The powered-by line comes from data/poweredby.txt; ad pages from data/ads/<app>.html.

Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text

Public Module Vendor

    Public Const DefaultTrialLimit As Integer = 50
    Public ReadOnly AcceptedAccountTypes() As String = {"Trial", "Trial-Off"}

    Sub Vendor_Routes_Init()
        AddRoute("POST", "www.vendor-site.example", "/Parts/ContactPro/Login/Login.php", AddressOf Vendor_Login)
        AddRoute("*", "www.vendor.example", "/Parts/*/Ad/Which.php", AddressOf Vendor_AdWhich)
        AddRoute("GET", "www.vendor.example", "/Ad/*", AddressOf Vendor_AdPage)
    End Sub

    Public Class VendorUser
        Public Name As String
        Public Password As String
        Public AccountType As String
        Public TrialLimit As Integer
        Public ResetFlag As Boolean
    End Class

    Function Vendor_Users_Load() As List(Of VendorUser)
        Dim users As New List(Of VendorUser)
        For Each line As String In Data_Lines(Data_Path("users.txt"))
            Dim f() As String = line.Split(";"c)
            If f.Length < 3 Then Continue For
            Dim u As New VendorUser
            u.Name = f(0).Trim()
            u.Password = f(1)
            u.AccountType = f(2).Trim()
            If Array.IndexOf(AcceptedAccountTypes, u.AccountType) < 0 Then
                Log("  users.txt: account type '" & u.AccountType & "' of '" & u.Name & "' not accepted (only Trial, Trial-Off)")
                Continue For
            End If
            u.TrialLimit = DefaultTrialLimit
            If f.Length > 3 AndAlso f(3).Trim().Length > 0 Then
                Dim n As Integer
                If Integer.TryParse(f(3).Trim(), n) AndAlso n >= 0 Then u.TrialLimit = n
            End If
            If f.Length > 4 Then
                Dim r As String = f(4).Trim()
                u.ResetFlag = r.Equals("Reset:Yes", StringComparison.OrdinalIgnoreCase) OrElse r.Equals("yes", StringComparison.OrdinalIgnoreCase)
            End If
            users.Add(u)
        Next
        Return users
    End Function

    ' A stable positive number from the user name (FNV-1a over the lower-cased name).
    Function Vendor_Sid(ByVal userName As String) As Long
        Dim h As UInteger = 2166136261UI
        For Each b As Byte In Encoding.UTF8.GetBytes(userName.ToLowerInvariant())
            h = h Xor b
            h = CUInt((CULng(h) * 16777619UL) And &HFFFFFFFFUL)
        Next
        Return 100000 + CLng(h Mod 900000UI)
    End Function

    ' Reset:Yes when the users file says so, or (with a state file) on a user's first sign-in
    ' of the day; the day is then recorded.
    Function Vendor_ResetFlag(ByVal u As VendorUser, ByVal today As String) As String
        Dim reset As Boolean = u.ResetFlag
        If StateFile IsNot Nothing Then
            SyncLock StateLock
                Dim lines As New List(Of String)
                Dim last As String = Nothing
                If File.Exists(StateFile) Then
                    For Each line As String In File.ReadAllLines(StateFile)
                        Dim f() As String = line.Split(";"c)
                        If f.Length >= 2 AndAlso f(0).Equals(u.Name, StringComparison.OrdinalIgnoreCase) Then
                            last = f(1)
                        ElseIf line.Trim().Length > 0 Then
                            lines.Add(line)
                        End If
                    Next
                End If
                If last <> today Then reset = True
                lines.Add(u.Name & ";" & today)
                Dim dir As String = Path.GetDirectoryName(StateFile)
                If Not String.IsNullOrEmpty(dir) Then Directory.CreateDirectory(dir)
                File.WriteAllLines(StateFile, lines.ToArray())
            End SyncLock
        End If
        Return If(reset, "Reset:Yes", "Reset:No")
    End Function

    Function Vendor_PoweredBy(ByVal u As VendorUser) As String
        Dim s As String = "Powered by ContactPro"
        Dim lines As List(Of String) = Data_Lines(Data_Path("poweredby.txt"))
        If lines.Count > 0 Then s = lines(0)
        s = s.Replace("{user}", u.Name).Replace("{type}", u.AccountType)
        ' The answer is split on ';'.
        Return s.Replace(";", ",")
    End Function

    ' POST /Parts/ContactPro/Login/Login.php  UserName=..&Password=..&Sid=..
    ' Success;<sid>;<type>;<M/d/yyyy>;<Reset:Yes|Reset:No>;<user>;<trial limit>;<powered-by>
    ' or Failed;-1;Wrong UserName / Password
    Function Vendor_Login(ByVal req As WebRequestInfo) As WebAnswer
        Dim userName As String = If(req.Form("UserName"), "").Trim()
        Dim password As String = If(req.Form("Password"), "")
        For Each u As VendorUser In Vendor_Users_Load()
            If u.Name.Equals(userName, StringComparison.OrdinalIgnoreCase) AndAlso u.Password = password AndAlso userName.Length > 0 Then
                Dim today As String = DateTime.Now.ToString("M/d/yyyy", CultureInfo.InvariantCulture)
                Dim fields() As String = {
                    "Success",
                    Vendor_Sid(u.Name).ToString(CultureInfo.InvariantCulture),
                    u.AccountType,
                    today,
                    Vendor_ResetFlag(u, today),
                    u.Name,
                    u.TrialLimit.ToString(CultureInfo.InvariantCulture),
                    Vendor_PoweredBy(u)}
                Return WebAnswer.Text(String.Join(";", fields))
            End If
        Next
        Return WebAnswer.Text("Failed;-1;Wrong UserName / Password")
    End Function

    ' POST /Parts/<app>/Ad/Which.php?  app=<app>
    ' Answers the plain address of the app's ad page on the same host, e.g.
    ' http://www.vendor.example/Ad/Keyword-Manager.html, when data/ads/<app>.html exists.
    Function Vendor_AdWhich(ByVal req As WebRequestInfo) As WebAnswer
        Dim app As String = req.Form("app")
        If String.IsNullOrEmpty(app) Then app = req.Query("app")
        If String.IsNullOrEmpty(app) Then app = req.Path.Split("/"c)(2)
        If Not Safe_Name(app) OrElse Not File.Exists(Data_Path("ads", app & ".html")) Then
            Return WebAnswer.NotFound(req)
        End If
        Return WebAnswer.Text(req.Url.GetLeftPart(UriPartial.Authority) & "/Ad/" & Uri.EscapeDataString(app) & ".html")
    End Function

    ' GET /Ad/<file>  from data/ads
    Function Vendor_AdPage(ByVal req As WebRequestInfo) As WebAnswer
        Dim name As String = Url_Decode(req.Path.Substring("/Ad/".Length))
        Dim file As String = Data_Path("ads", name)
        If Not Safe_Name(name) OrElse Not IO.File.Exists(file) Then Return WebAnswer.NotFound(req)
        Return WebAnswer.FromFile(file, Content_Type(file))
    End Function

End Module
