' Moves the current category to the country chosen in the country combo by writing that country's
' looked-up id into tblCategory.iCountryId.
Partial Public Class frmContactPro
#Region "Process"
    Sub Country_Edit_Process_MoveCountry()
        Dim iCountryId As Long
        Dim sSql As String

        iCountryId = Country_Helper_GetCountryId(Country_Interface_CmbCountry_Get())

        sSql = "UPDATE tblCategory SET iCountryId = " & iCountryId & " WHERE iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Update", sSql)
    End Sub
#End Region
End Class
