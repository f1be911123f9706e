' Keeps the trial use counter and stores it in the database as one encrypted string. The string
' holds a key value, a position, and 23 random numbers with the real count at that position.
' GetCount decrypts the string and reads the count. GenerateString builds and encrypts a new
' string, which Init saves in sCountString and UpdateSubmitCount writes back. Check raises the
' count in memory only.
Partial Public Class frmContactPro
    Private iCountAccount As Long
    Private sCountAccount As String
    ''' <summary>
    ''' For example, with the limit at 5000 the 5001st call returns False.
    ''' </summary>
    Public Function App_Account_Process_Check() As Boolean
        Dim bCodeResult As Boolean = True
        iCountAccount += 1
        If iCountAccount > giTrialAccountLimit Then
            bCodeResult = False
        End If

        Return bCodeResult
    End Function

    Sub App_Account_Interface_Process_Fill()
        Dim sAccountDateTitle As String
        App_Account_Interface_lblAccountType_Fill()
        If sAccountType = "Trial" Then
            sAccountDateTitle = "Reset Date:"
            btnUpgradeAccount.Visible = True
        ElseIf sAccountType = "Monthly" Or sAccountType = "Yearly" Then
            sAccountDateTitle = "Expiration Date:"
        End If
        App_Account_Interface_lblAccountDateTitle_Fill(sAccountDateTitle)
        App_Account_Interface_lblAccountDate_Fill()
        If sAccountType = "Trial" Then
            App_Account_Interface_lblAccountDate_SetVisible(True)
        End If
    End Sub


    ''' <summary>
    ''' The fields are split on "-": index 0 is the key and index 1 is the position. The count sits
    ''' at the position plus 2 because of those two leading fields, so a position of 5 reads index
    ''' 7.
    ''' </summary>
    Sub App_Account_Process_GetCount()
        sSql = "SELECT sValue FROM tblValue WHERE sCategory = 'Account' AND sGroup = 'Setting' AND sDesc = 'Count'"
        sCountAccount = Db_GetDataString(0, sSql, "sValue")
        sCountAccount = Encrypt_Process_Decrypt(sCountAccount)
        Dim sUncrypt() As String = sCountAccount.Split("-"c)
        Dim lRandomLetterCount As Long
        sLocalRandomKeyValue = sUncrypt(0)
        lRandomLetterCount = CLng(sUncrypt(1))
        iCountAccount = CLng(sUncrypt(lRandomLetterCount + 2))
    End Sub

    Function App_Account_Process_GenerateString() As String
        Dim lRandomOne As Long
        ' Rnd is in [0,1), so the ceiling is 0 to 20 and lRandomOne ends up 1 to 21. That always
        ' falls inside the 23 slots of the loop.
        lRandomOne = CInt(Math.Ceiling(Rnd() * 20))
        lRandomOne += 1

        Dim sResult As String
        sResult = sLocalRandomKeyValue & "-"
        sResult &= lRandomOne & "-"
        ' The slots i = 0 to 22 give 23 numbers after the two header fields, so slot i becomes
        ' split index i+2, which matches GetCount.
        For i As Integer = 0 To 22
            If i = lRandomOne Then
                sResult &= iCountAccount
            Else
                sResult &= CInt(Math.Ceiling(Rnd() * 100))
            End If
            If i <> 22 Then
                sResult &= "-"
            End If
        Next
        sResult = Encrypt_Process_Encrypt(sResult)
        Return sResult
    End Function

    Sub App_Account_Process_UpdateSubmitCount()
        ' Single quotes are doubled so the encrypted text stays inside the SQL string literal.
        sSql = "UPDATE tblValue SET sValue = '" & Replace(sCountString, "'", "''") & "' WHERE sCategory = 'Account' AND sGroup = 'Setting' AND sDesc = 'Count'"
        sCountAccount = Db_GetDataLong(0, sSql, "iValue")
    End Sub

    Sub App_Account_Process_ResetSubmitCount()
        ' The count is cleared only when the flag equals exactly "Reset:Yes".
        If sResetAppAccount = "Reset:Yes" Then
            iCountAccount = 0
        End If
    End Sub

    Function App_Account_Helper_GetPoweredBy() As String
        App_Account_Helper_GetPoweredBy = gsPoweredBy
    End Function
End Class
