Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Strings
Imports System.Diagnostics.Process

Module Helper

    ''' <summary>
    ''' Holds ten domain suffixes; every entry stays Nothing until Helper_Process_Initialize has
    ''' run.
    ''' </summary>
    Dim asExt(0 To 9) As String

    ' Initialize
    Sub Helper_Process_Initialize()
        asExt(0) = ".com" : asExt(1) = ".net"
        asExt(2) = ".org" : asExt(3) = ".edu"
        asExt(4) = ".biz" : asExt(5) = ".info"
        asExt(6) = ".ca" : asExt(7) = ".com.au"
        asExt(8) = ".gov" : asExt(9) = ".co.uk"
    End Sub

    ' Clean Url
    Public Function Helper_Url_Clean(ByVal sUrl As String) As String

        ' Bail if unreadable
        If Len(sUrl) = 0 Or IsNothing(sUrl) = True Or IsDBNull(sUrl) = True Then
            ' Exit Function without a Return hands back Nothing, so both an empty and a Nothing
            ' input give Nothing.
            Exit Function
        End If

        ' Trim
        sUrl = sUrl.Trim()

        ' Remove HTTP://
        sUrl = sUrl.Replace("http://", "")
        sUrl = sUrl.Replace("https://", "")
        sUrl = sUrl.Replace("www.", "")

        ' Only one trailing slash is cut, so "site.com/" gives "site.com" but "site.com//" gives
        ' "site.com/".
        If sUrl.Length > 0 AndAlso sUrl(sUrl.Length - 1) = "/" Then
            sUrl = sUrl.Substring(0, sUrl.Length - 1)
        End If

        ' Functions
        Return sUrl

    End Function
    ' Get Base Url
    Public Function Helper_Url_GetBaseUrl(ByVal sUrl As String) As String
        Dim sUrlArray() As String


        ' Bail if unreadable
        If Len(sUrl) = 0 Or IsNothing(sUrl) = True Or IsDBNull(sUrl) = True Then
            Exit Function
        End If

        ' Trim
        sUrl = sUrl.Trim()

        ' Remove / and \
        If sUrl.Length > 0 AndAlso sUrl(0) = "/" Then
            ' TrimStart removes all leading characters of the one kind found first, so
            ' "//site.com" gives "site.com".
            sUrl = sUrl.TrimStart("/"c)
        ElseIf sUrl.Length > 0 AndAlso sUrl(0) = "\" Then
            sUrl = sUrl.TrimStart("\"c)
        End If

        ' Remove HTTP://
        sUrl = sUrl.Replace("http://", "")
        sUrl = sUrl.Replace("https://", "")
        sUrl = sUrl.Replace("www.", "")

        ' Split
        sUrlArray = Split(sUrl, "/")

        ' Functions
        Return sUrlArray(0).Trim()

    End Function

End Module
