''' <summary>
''' Encodes text as Base64 of its UTF-8 bytes and decodes it back, so the two functions undo each
''' other: "A" becomes byte 65 and then "QQ==", and "QQ==" decodes to "A". The encoder wraps any
''' failure in a new exception that carries the original message, while the decoder lets errors such
''' as invalid Base64 reach the caller.
''' </summary>
Module Encrypt

    Public Function Encrypt_Process_Encrypt(ByVal sData As String) As String

        Try

            Dim [sByte](sData.Length - 1) As Byte

            [sByte] = System.Text.Encoding.UTF8.GetBytes(sData)

            Dim sFinalData As String = Convert.ToBase64String([sByte])

            Encrypt_Process_Encrypt = sFinalData


        Catch ex As Exception
            Throw New Exception("Error is base64Encode" & ex.Message)
        End Try

    End Function

    Public Function Encrypt_Process_Decrypt(ByVal sData As String) As String

        Dim iCount As Integer
        Dim sTempData As System.Text.UTF8Encoding = New System.Text.UTF8Encoding
        Dim sFinalData As String
        Dim sByteData As Byte()
        Dim sTotalByteCode As System.Text.Decoder

        sTotalByteCode = sTempData.GetDecoder()
        sByteData = Convert.FromBase64String(sData)
        ' The decoder counts the characters first so the array below is sized exactly to the
        ' decoded text.
        iCount = sTotalByteCode.GetCharCount(sByteData, 0, sByteData.Length)

        Dim sCharData(iCount - 1) As Char

        sTotalByteCode.GetChars(sByteData, 0, sByteData.Length, sCharData, 0)

        sFinalData = New String(sCharData)

        Encrypt_Process_Decrypt = sFinalData
    End Function

End Module
