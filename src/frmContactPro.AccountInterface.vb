' Shows the account type and its date on the form's labels. The date label shows a stored base
' date moved forward by a period that depends on the account type.
Partial Public Class frmContactPro
    Sub App_Account_Interface_lblAccountType_Fill()
        lblAccountType.Text = sAccountType
    End Sub
    Sub App_Account_Interface_lblAccountDateTitle_Fill(ByVal sAccountDateTitle As String)
        lblAccountDateTitle.Text = sAccountDateTitle
    End Sub

    ''' <summary>
    ''' The base date in gsAccountExpirationDate is moved forward by 7 days for Trial, 1 month for
    ''' Monthly or 1 year for Yearly. For any other type, sExpirationDate stays Nothing and the
    ''' label is left blank.
    ''' </summary>
    Sub App_Account_Interface_lblAccountDate_Fill()
        Dim sExpirationDate As String
        If sAccountType = "Trial" Then
            sExpirationDate = DateAdd(DateInterval.Day, 7, Date.Parse(gsAccountExpirationDate))
        ElseIf sAccountType = "Monthly" Then
            sExpirationDate = DateAdd(DateInterval.Month, 1, Date.Parse(gsAccountExpirationDate))
        ElseIf sAccountType = "Yearly" Then
            sExpirationDate = DateAdd(DateInterval.Year, 1, Date.Parse(gsAccountExpirationDate))
        End If
        lblAccountDate.Text = sExpirationDate
    End Sub
End Class
