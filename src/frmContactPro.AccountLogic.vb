' Decides whether a Trial account may go on, and sets up the account state when the form starts.
Partial Public Class frmContactPro
    ''' <summary>
    ''' Any non-Trial account passes at once. For Trial, the use counter goes up by one; past the
    ''' limit the result is False, otherwise the uid is renewed and the date label refreshed.
    ''' </summary>
    Public Function App_Account_Logic_Check() As Boolean
        Dim bCodeResult As Boolean = True

        If sAccountType <> "Trial" Then
            Return bCodeResult
        End If
        bCodeResult = App_Account_Process_Check()
        ' Exit Function returns the unassigned function value, which is False.
        If bCodeResult = False Then
            Exit Function
        End If
        App_Registry_Logic_GenerateNewUidAndUpdate()
        App_Account_Interface_lblAccountDate_Fill()
        Return bCodeResult
    End Function

    Sub App_Account_Logic_Init()
        giTrialAccountLimit = 5000
        btnUpgradeAccount.Visible = False

        ' The order matters: read the stored count, clear it if a reset is flagged, re-encode it,
        ' write it back, then fill the labels.
        App_Account_Process_GetCount()
        App_Account_Process_ResetSubmitCount()
        sCountString = App_Account_Process_GenerateString()
        App_Account_Process_UpdateSubmitCount()

        App_Account_Interface_Process_Fill()

    End Sub
End Class
