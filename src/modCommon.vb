Imports System.Net

Public Module modCommon

    Public sUserName As String
    Public sAccountType As String

    Public gsAppMode As String
    Public gsAppTitle As String
    Public gsDbMode As String
    Public sResetAppAccount As String

    Public gsAccountExpirationDate As String
    Public giTrialAccountLimit As Long
    Public Const ADMIN_PLANTYPE = "Trial-Off"

    Public Const ADMIN_TRIAL_USERNAME = "kmtrial"
    Public Const ADMIN_COUNTRY_MAXCOUNT As Long = 5
    Public Const ADMIN_CATEGORY_MAXCOUNT As Long = 5
    Public Const ADMIN_KEYWORD_MAXCOUNT As Long = 20
    Public Const ADMIN_URL_MAXCOUNT As Long = 50

    Public gsPoweredBy As String


    Public Sub Array_Add(ByRef asArray() As String, ByVal sValue As String)

        Dim iArraySize As Long

        If IsNothing(asArray) Then
            iArraySize = 1
        Else
            iArraySize = asArray.Length + 1
        End If

        ReDim Preserve asArray(iArraySize - 1)

        asArray(iArraySize - 1) = sValue


    End Sub

    Public Sub Array_Clear(ByRef asArray() As String)
        asArray = Nothing
    End Sub

    Public Function Login_Process_Request(ByVal URL As String, ByVal method As String, _
                                  ByVal POSTdata As String) _
                                As String

        Dim tmpCode As String = ""

        Try

            ' *** Establish the request
            Dim objRequest As System.Net.HttpWebRequest = _
                            CType(System.Net.WebRequest.Create(URL), _
                             System.Net.HttpWebRequest)

            ' *** Set properties
            objRequest.Accept = "*/*"
            objRequest.AllowAutoRedirect = True

            objRequest.UserAgent = "http_requester/0.1"
            objRequest.Timeout = 60000 ' *** 60 Seconds

            ' *** Which method do you want to use? GET or POST?
            objRequest.Method = method

            ' *** If this is a POST, then you would want to format the POSTdata like this:
            ' *** strData = "command=place&stock=msft&qty=1000&..."
            ' *** strData must be URL encoded, use: System.Web.HttpUtility.UrlEncode(strData)

            If objRequest.Method = "POST" Then
                objRequest.ContentType = "application/x-www-form-urlencoded"


                ' *** Encode the parameters as form data:
                Dim encoding As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
                Dim formData() As Byte = encoding.GetBytes(POSTdata)
                ' *** Note: Some servers require this Content-Length parameter set correctly
                ' *** Otherwise a "413: Request entity too large" response can be received
                objRequest.ContentLength = formData.Length

                ' *** Write the form values into the request message:
                Dim requestStream As IO.Stream = objRequest.GetRequestStream()
                requestStream.Write(formData, 0, formData.Length)
                requestStream.Close()
            End If

            ' *** Retrieve request info headers
            Dim objResponse As System.Net.HttpWebResponse = _
                             CType(objRequest.GetResponse(), _
                             System.Net.HttpWebResponse)

            If objResponse.StatusCode = HttpStatusCode.OK Then
                Dim sr As System.IO.StreamReader = New _
                   System.IO.StreamReader(objResponse.GetResponseStream())

                ' *** Response:
                tmpCode = sr.ReadToEnd()
            End If

            objResponse.Close()

        Catch ex As Exception
            tmpCode = "An error occurred: " & ex.Message
        End Try

        Return tmpCode

    End Function
End Module
