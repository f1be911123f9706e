Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Status labels for this part of the form, in a fixed order: an empty entry first, then "All",
    ''' "Success", "New" and the five "Error - ..." labels.
    ''' </summary>
    Private asUsedStatus() As String
    Private sCurSubmitFormType As String
    ''' <summary>
    ''' Remote id used in the online status query. Contact_FormInfo_Process_Reset sets it to -1 on
    ''' every fill.
    ''' </summary>
    Private iCurRemoteIdSubmitComment As Long
    ''' <summary>
    ''' Holds the iContactFormId captured by Comment_Logic_UpdateStatus.
    ''' Contact_FormInfo_Process_SearchById uses it to find the same record again after a reload.
    ''' </summary>
    Private iLastSubmitCommentId As Long
    ''' <summary>
    ''' Key of the record on display. Every form-level UPDATE/DELETE and every field query filters
    ''' on it, so it must be set before those run. It is -1 between Reset and the read of the
    ''' current row.
    ''' </summary>
    Private iCurContactFormId As Long
    ''' <summary>
    ''' Tells the status writers where the status text comes from. Only "Comment" makes them read
    ''' cmbStatusFormInfo; any other value leaves the status value as Nothing.
    ''' </summary>
    Private sSourceUpdateStatus As String
    Private sCurSubmitFormValue As String
    ''' <summary>
    ''' Key of the selected field row. It is set by a grid click, after an insert, or by a lookup by
    ''' name, and Fields_Edit_Process_Update/Delete act on it.
    ''' </summary>
    Private iCurContactFormIdField As Long


#Region "FormInfo"

    'FormInfo - Process
    Public Sub Contact_FormInfo_Process_Fill()
        ' With no rows nothing is touched, so the controls and iCurContactFormId keep whatever the
        ' previous record left in them.
        If dtFormInfo.Rows.Count > 0 Then
            Contact_FormInfo_Process_Reset()
            ' The id must be read before Contact_FormInfo_Fields_Process_Fill below, because the
            ' field grid is loaded by this id.
            iCurContactFormId = dtFormInfo.Rows(iCurIndexFormInfo)("iContactFormId")
            sCurSubmitFormType = Contact_FormInfo_Data_GetSubmitFormType()
            sCurSubmitFormValue = Contact_FormInfo_Data_GetSubmitFormValue()
            Contact_FormInfo_Interface_lblRecordCountFormInfo_Fill()
            FillForm_Interface_lblRecordCountFillForm_Fill()
            ' Clear the status first, so a record whose sTestStatus is DBNull shows an empty
            ' status instead of the previous record's status.
            Contact_FormInfo_Interface_cmbStatusFormInfo_Fill("")
            If Not IsDBNull(dtFormInfo.Rows(iCurIndexFormInfo)("sTestStatus")) Then
                Contact_FormInfo_Interface_cmbStatusFormInfo_Fill(dtFormInfo.Rows(iCurIndexFormInfo)("sTestStatus"))
            End If
            Contact_FormInfo_Interface_cmbUrlFormInfo_Fill(dtFormInfo.Rows(iCurIndexFormInfo)("sUrl"))
            FillForm_Interface_lblUrlFillForm_Fill(dtFormInfo.Rows(iCurIndexFormInfo)("sUrl"))
            Contact_FormInfo_Fields_Process_Fill()
            Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Fill(dtFormInfo.Rows(iCurIndexFormInfo)("sSubmitFormType"))
            Contact_FormInfo_Interface_cmbSubmitValue_Fill(dtFormInfo.Rows(iCurIndexFormInfo)("sSubmitValue"))
        End If
    End Sub
    ''' <summary>
    ''' Puts the record state back to "none" and the fill-form status label to "-", before
    ''' Process_Fill reads the new row.
    ''' </summary>
    Public Sub Contact_FormInfo_Process_Reset()
        iCurRemoteIdSubmitComment = -1
        iCurContactFormId = -1
        FillForm_Command_Interface_lblStatusFillForm_Fill("-")
    End Sub
    Public Sub Contact_FormInfo_Process_Set()
        Array_Add(asUsedStatus, "")
        Array_Add(asUsedStatus, "All")
        Array_Add(asUsedStatus, "Success")
        Array_Add(asUsedStatus, "New")
        Array_Add(asUsedStatus, "Error - Captcha")
        Array_Add(asUsedStatus, "Error - Form Not Fillable")
        Array_Add(asUsedStatus, "Error - Form Not Submittable")
        Array_Add(asUsedStatus, "Error - Not A Valid Contact Page")
        Array_Add(asUsedStatus, "Error - Other")
    End Sub
    ''' <summary>
    ''' Reloads dtFormInfo for the current contact list and shows the row at iCurIndexFormInfo. The
    ''' index is not reset here, so it must still be within the new row count.
    ''' </summary>
    Public Sub Contact_FormInfo_Process_Search()
        Contact_FormInfo_Data_Open()
        Contact_FormInfo_Process_Fill()
    End Sub
    ''' <summary>
    ''' Reload, then move to the row whose id was saved in iLastSubmitCommentId, so the same record
    ''' stays shown after an update.
    ''' </summary>
    Public Sub Contact_FormInfo_Process_SearchById()
        Contact_FormInfo_Data_Open()
        Contact_FormInfo_Process_GoToSubmitCommentById(iLastSubmitCommentId)
        Contact_FormInfo_Process_Fill()
    End Sub
    ''' <summary>
    ''' Exact match on sUrl. The index starts at 0, so when no row matches, the first row becomes
    ''' current, not the previous one.
    ''' </summary>
    Public Sub Contact_FormInfo_Process_GoToSubmitComment(ByVal sName As String)
        iCurIndexFormInfo = 0
        For iCount As Integer = 0 To dtFormInfo.Rows.Count - 1   'Browse
            If dtFormInfo.Rows(iCount)("sUrl") = sName Then
                iCurIndexFormInfo = iCount
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same search as the URL version but by iContactFormId. A missing id, or -1, leaves the index
    ''' at 0.
    ''' </summary>
    Public Sub Contact_FormInfo_Process_GoToSubmitCommentById(ByVal iId As Long)
        iCurIndexFormInfo = 0
        For iCount As Integer = 0 To dtFormInfo.Rows.Count - 1   'Browse
            If dtFormInfo.Rows(iCount)("iContactFormId") = iId Then
                iCurIndexFormInfo = iCount
                Exit For
            End If
        Next
    End Sub
    Public Function Contact_FormInfo_Helper_GetSubmitCommentIdFromName(ByVal sName As String) As Long
        Dim lSubmitCommentId As Long = -1
        ' Single quotes are doubled so a URL such as o'neil.html stays inside the SQL string
        ' literal. With duplicate URLs only the first returned row's id is used, and -1 means no
        ' match.
        Dim sSql As String = "SELECT iContactFormId FROM tblContactForm WHERE sUrl = '" & Replace(sName, "'", "''") & "'"
        Db_Data_Execute("Select", sSql)
        If dtQuery.Rows.Count > 0 Then
            lSubmitCommentId = dtQuery.Rows(0)("iContactFormId")
        End If
        Return lSubmitCommentId
    End Function
    ''' <summary>
    ''' Returns Nothing, not an empty string, when no row has this id.
    ''' </summary>
    Public Function Contact_FormInfo_Helper_GetLoginSubmitCommentNameFromId(ByVal iId As Long) As String
        Dim sName As String = Nothing
        Dim sSql As String = "SELECT sUrl FROM tblContact_FormInfo_Login WHERE iIdLoginSubmitComment = " & iId
        Db_Data_Execute("Select", sSql)
        If dtQuery.Rows.Count > 0 Then
            sName = dtQuery.Rows(0)("sUrl")
        End If
        Return sName
    End Function
    ''' <summary>
    ''' Returns True when a tblContactForm row with exactly this URL already exists, and False
    ''' otherwise.
    ''' </summary>
    Public Function Contact_FormInfo_Helper_IsLoginNameSubmitCommentAvailable(ByVal sUrl As String) As Boolean
        Dim bResult As Boolean = False
        Dim sSql As String = "SELECT sUrl FROM tblContactForm WHERE sUrl = '" & Replace(sUrl, "'", "''") & "'"
        Db_Data_Execute("Select", sSql)
        If dtQuery.Rows.Count > 0 Then
            bResult = True
        End If
        Return bResult
    End Function
    ''' <summary>
    ''' Checks the named column of the current row only. Callers must ensure dtFormInfo has a row at
    ''' iCurIndexFormInfo.
    ''' </summary>
    Public Function Contact_FormInfo_Helper_IsDbNull(ByVal sField As String) As Boolean
        Dim bResult As Boolean = False
        If IsDBNull(dtFormInfo.Rows(iCurIndexFormInfo)(sField)) Then
            bResult = True
        End If
        Return bResult
    End Function

    'FormInfo - Data
    Public Sub Contact_FormInfo_Data_Open()
        ' Contact_FormInfo_Data_GetSql builds the query, filtered by iCurContactListId. The rows
        ' go into dtFormInfo, which all record navigation and display read from.
        sSql = Contact_FormInfo_Data_GetSql("SELECT * FROM tblContactForm WHERE ")
        mDb.Db_Data_Execute2("Select", sSql, dtFormInfo)
    End Sub
    Public Function Contact_FormInfo_Data_GetContactFormId() As Long
        Return dtFormInfo.Rows(iCurIndexFormInfo)("iContactFormId")
    End Function
    Public Function Contact_FormInfo_Data_GetSubmitFormType() As String
        Return dtFormInfo.Rows(iCurIndexFormInfo)("sSubmitFormType")
    End Function
    Public Function Contact_FormInfo_Data_GetSubmitFormValue() As String
        Return dtFormInfo.Rows(iCurIndexFormInfo)("sSubmitValue")
    End Function
    Public Function Contact_FormInfo_Data_GetSql(ByVal sSqlStart As String) As String
        Dim sSql As String

        sSql = "Select * from tblContactForm" & " WHERE iContactListId = " & iCurContactListId

        Return sSql
    End Function
    Public Function Contact_FormInfo_Data_GetData_String(ByVal iIndex As Long, ByVal sFieldName As String) As String
        Return dtFormInfo.Rows(iIndex)(sFieldName)
    End Function
    ''' <summary>
    ''' Case-insensitive substring match, so "Contact" finds a row whose sUrl is "site/contact-us".
    ''' Unlike the GoTo methods above, a miss leaves iCurIndexFormInfo unchanged and returns False.
    ''' </summary>
    Public Function Contact_FormInfo_Data_GoToFormInfo_ByUrl(ByVal sUrl As String) As Boolean
        Dim bFound As Boolean = False
        For iCount As Integer = 0 To dtFormInfo.Rows.Count - 1   'Browse
            If Contact_FormInfo_Data_GetData_String(iCount, "sUrl").ToLower.Contains(sUrl.ToLower) Then
                iCurIndexFormInfo = iCount
                bFound = True
                Exit For
            End If
        Next
        Return bFound
    End Function
    ''' <summary>
    ''' Reads the id as the highest iContactFormId in the whole table, so it is only the new row's
    ''' id if nothing else inserted after it. Returns -1 when the table is empty.
    ''' </summary>
    Public Function Contact_FormInfo_Helper_GetNewContactFormId() As Long
        Dim lId As Long = -1
        Dim sSql As String = "SELECT iContactFormId FROM tblContactForm ORDER BY iContactFormId DESC"
        Db_Data_Execute("Select", sSql)
        If dtQuery.Rows.Count > 0 Then
            lId = dtQuery.Rows(0)("iContactFormId")
        End If
        Return lId
    End Function

    'FormInfo - DataInterface
    Public Sub Contact_FormInfoData_Clear()
        dtFormInfo.Clear()
    End Sub

    'FormInfo - Intf Status
    Public Sub Contact_FormInfo_Interface_cmbStatusFormInfo_Add(ByVal sValue As String)
        cmbStatusFormInfo.Items.Add(sValue)
    End Sub
    Public Sub Contact_FormInfo_Interface_cmbStatusFormInfo_Clear()
        cmbStatusFormInfo.Items.Clear()
    End Sub
    Public Sub Contact_FormInfo_Interface_cmbStatusFormInfo_Fill(ByVal sValue As String)
        cmbStatusFormInfo.Text = sValue
    End Sub
    ''' <summary>
    ''' Rebuilds the status list from asTestStatus, clearing first so repeated calls don't stack
    ''' entries.
    ''' </summary>
    Public Sub Contact_FormInfo_Interface_cmbStatusFormInfo_FillOption()
        Contact_FormInfo_Interface_cmbStatusFormInfo_Clear()
        For iCount As Integer = 0 To asTestStatus.Length - 1
            Contact_FormInfo_Interface_cmbStatusFormInfo_Add(asTestStatus(iCount))
        Next
    End Sub
    Public Function Contact_FormInfo_Interface_cmbStatusFormInfo_Get() As String
        Return cmbStatusFormInfo.Text
    End Function

    'FormInfo - Intf Url
    Public Sub Contact_FormInfo_Interface_cmbUrlFormInfo_Add(ByVal sValue As String)
        cmbUrlFormInfo.Items.Add(sValue)
    End Sub
    Public Sub Contact_FormInfo_Interface_cmbUrlFormInfo_Fill(ByVal sValue As String)
        cmbUrlFormInfo.Text = sValue
    End Sub
    ''' <summary>
    ''' Lists the URL of every row in tblContactForm, with no contact list filter, so the dropdown
    ''' can offer URLs from other lists.
    ''' </summary>
    Public Sub Contact_FormInfo_Interface_cmbUrlFormInfo_FillOption()
        Contact_FormInfo_Interface_cmbUrlFormInfo_Clear()
        Dim sSql As String = "SELECT * FROM tblContactForm "
        Db_Data_Execute("Select", sSql)

        For iCount As Integer = 0 To dtQuery.Rows.Count - 1   'Browse
            Contact_FormInfo_Interface_cmbUrlFormInfo_Add(dtQuery.Rows(iCount)("sUrl"))
        Next
    End Sub
    Public Function Contact_FormInfo_Interface_cmbUrlFormInfo_Get() As String
        Return cmbUrlFormInfo.Text.Trim
    End Function
    Public Sub Contact_FormInfo_Interface_cmbUrlFormInfo_Clear()
        cmbUrlFormInfo.Items.Clear()
    End Sub

    'FormInfo - Intf Submit Type
    Public Sub Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Add(ByVal sValue As String)
        cmbSubmitTypeFormInfo.Items.Add(sValue)
    End Sub
    Public Sub Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Fill(ByVal sValue As String)
        cmbSubmitTypeFormInfo.Text = sValue
    End Sub
    Public Sub Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_FillOption()
        Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Add("Submit By Form - Name")
        Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Add("Submit By Form - First")
        Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Add("Submit By Form - Value")
        Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Add("Submit By Form - Action")
        Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Add("Submit By Button - Name")
    End Sub
    Public Function Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Get() As String
        Return cmbSubmitTypeFormInfo.Text.Trim
    End Function
    Public Sub Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Clear()
        cmbSubmitTypeFormInfo.Items.Clear()
    End Sub

    'FormInfo - Intf Submit Value
    Public Sub Contact_FormInfo_Interface_cmbSubmitValue_Add(ByVal sValue As String)
        cmbSubmitValue.Items.Add(sValue)
    End Sub
    Public Sub Contact_FormInfo_Interface_cmbSubmitValue_Fill(ByVal sValue As String)
        cmbSubmitValue.Text = sValue
    End Sub
    Public Sub Contact_FormInfo_Interface_cmbSubmitValue_FillOption()
        Contact_FormInfo_Interface_cmbSubmitValue_Clear()

        Contact_FormInfo_Interface_cmbSubmitValue_Add("Send")
        Contact_FormInfo_Interface_cmbSubmitValue_Add("Contact")
        Contact_FormInfo_Interface_cmbSubmitValue_Add("Submit")

    End Sub
    Public Function Contact_FormInfo_Interface_cmbSubmitValue_Get() As String
        Return cmbSubmitValue.Text.Trim
    End Function
    Public Sub Contact_FormInfo_Interface_cmbSubmitValue_Clear()
        cmbSubmitValue.Items.Clear()
    End Sub

    'FormInfo - Intf Record Count
    Public Sub Contact_FormInfo_Interface_lblRecordCountFormInfo_Fill()
        ' The + is evaluated before &, so the zero-based index is shown one-based. For example,
        ' index 0 of 5 rows shows "Record 1 of 5".
        lblRecordCountFormInfo.Text = "Record " & iCurIndexFormInfo + 1 & " of " & dtFormInfo.Rows.Count
    End Sub
#End Region
#Region "Exploration"
    'Comment - Update Status
    Private Sub btnUpdateStatusSubmitComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting the source to "Comment" is what makes Contact_FormInfo_Edit_Process_Update take
        ' the status from cmbStatusFormInfo.
        sSourceUpdateStatus = "Comment"
        Comment_Logic_UpdateStatus()
    End Sub
    Public Sub Comment_Logic_UpdateStatus()
        ' The id is saved before the update, so Contact_FormInfo_Process_SearchById can relocate
        ' this record later. The refill reads dtFormInfo as it stands, because this method does
        ' not reload it.
        iLastSubmitCommentId = dtFormInfo.Rows(iCurIndexFormInfo)("iContactFormId")
        Contact_FormInfo_Edit_Logic_Update()
        Contact_FormInfo_Process_Fill()
    End Sub
    Public Sub SubmitComment_Process_UpdateExportOnline()

    End Sub
#End Region
#Region "FormInfo - Edit"

    ''' <summary>
    ''' Inserts from the editor controls, reloads and refills. The current index is not moved to the
    ''' new row, so the display stays at the same position in the reloaded list.
    ''' </summary>
    Public Sub Contact_FormInfo_Edit_Logic_Add()
        Contact_FormInfo_Edit_Process_Add()
        Contact_FormInfo_Data_Open()
        Contact_FormInfo_Process_Fill()
    End Sub
    Public Sub Contact_FormInfo_Edit_Logic_Update()
        Contact_FormInfo_Edit_Process_Update()
    End Sub
    Public Sub Contact_FormInfo_Edit_Logic_Delete()
        ' Any answer other than No goes on to delete both the form row and its field rows.
        If MsgBox("Are You Sure, This Will Delete All The Data ?", vbYesNo) = vbNo Then
            Exit Sub
        End If

        Contact_FormInfo_Edit_Process_Delete()

        ' Back to the first row, because the deleted row's index may now be past the end of the
        ' reloaded table.
        iCurIndexFormInfo = 0
        Contact_FormInfo_Data_Open()
        Contact_FormInfo_Process_Fill()
    End Sub
    ''' <summary>
    ''' Clears only the four editor controls. Nothing is written to the database.
    ''' </summary>
    Public Sub Contact_FormInfo_Edit_Logic_Clear()
        Contact_FormInfo_Interface_cmbUrlFormInfo_Fill("")
        Contact_FormInfo_Interface_cmbStatusFormInfo_Fill("")
        Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Fill("")
        Contact_FormInfo_Interface_cmbSubmitValue_Fill("")
    End Sub
    Public Sub Contact_FormInfo_Edit_Logic_Refresh()

        iCurIndexFormInfo = 0
        Contact_FormInfo_Data_Open()
        Contact_FormInfo_Process_Fill()
    End Sub

    Public Sub Contact_FormInfo_Edit_Process_Init()
        Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_FillOption()
    End Sub

    Public Sub Contact_FormInfo_Edit_Process_Add()
        Dim sCmd As String

        ' Only iContactListId goes in as a "?" parameter. The four text values are inlined with
        ' doubled quotes, so their order here must match the column list.
        sCmd = "INSERT INTO tblContactForm(iContactListId,sUsedStatus,sUrl, sSubmitFormType, sSubmitValue)" _
            & " VALUES(?,'" & Replace(Contact_FormInfo_Interface_cmbStatusFormInfo_Get(), "'", "''") & "','" & Replace(Contact_FormInfo_Interface_cmbUrlFormInfo_Get(), "'", "''") & "','" & Replace(Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Get(), "'", "''") & "','" & Replace(Contact_FormInfo_Interface_cmbSubmitValue_Get(), "'", "''") & "')"
        ' Clearing before and after leaves no parameter on cmCategory for the next command that
        ' runs through it.
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", iCurContactListId)
        Db_Data_Execute("Insert", sCmd)
        cmCategory.Parameters.Clear()
    End Sub
    Public Sub Contact_FormInfo_Edit_Process_Update()
        Dim sCmd As String
        Dim sFieldUsedStatus As String
        Dim sFieldDateUsedStatus As String
        Dim sValue As String = Nothing

        ' In "Review" mode the status and date go to sReviewStatus and oReviewDate. Any other
        ' mode, including "Test", writes sUsedStatus and oTestDate.
        If gsAppMode = "Review" Then
            sFieldUsedStatus = "sReviewStatus"
            sFieldDateUsedStatus = "oReviewDate"
        ElseIf gsAppMode = "Test" Then
            sFieldUsedStatus = "sUsedStatus"
            sFieldDateUsedStatus = "oTestDate"
        Else
            sFieldUsedStatus = "sUsedStatus"
            sFieldDateUsedStatus = "oTestDate"
        End If

        If sSourceUpdateStatus = "Comment" Then
            sValue = Contact_FormInfo_Interface_cmbStatusFormInfo_Get()
        ElseIf sSourceUpdateStatus = "Test" Then
        End If

        ' The date is written month first with the invariant culture inside # delimiters, so day 3
        ' of month 7 becomes #7/3/yyyy# whatever the machine's regional settings are.
        sCmd = "UPDATE tblContactForm" _
            & " SET sUrl = '" & Replace(Contact_FormInfo_Interface_cmbUrlFormInfo_Get(), "'", "''") & "',sSubmitFormType = '" & Replace(Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Get(), "'", "''") & "',sSubmitValue = '" & Replace(Contact_FormInfo_Interface_cmbSubmitValue_Get(), "'", "''") & "'," & sFieldUsedStatus & " = '" & Replace(sValue, "'", "''") & "', " & sFieldDateUsedStatus & " = #" & Now.Date.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture) & "#" _
            & " WHERE iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Update", sCmd)


        Dim dtFormData As New DataTable
        ' Reads oStartDate back so the start date is stamped only once. The first update of a
        ' record sets it, and later updates leave it as is.
        sCmd = "SELECT oStartDate FROM tblContactForm WHERE iContactFormId = " & iCurContactFormId
        mDb.Db_Data_Execute2("Select", sCmd, dtFormData)

        If dtFormData.Rows.Count > 0 Then
            If IsDBNull(dtFormData.Rows(0)("oStartDate")) Then
                sCmd = "UPDATE tblContactForm" _
                    & " SET oStartDate = #" & Now.Date.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture) & "#" _
                    & " WHERE iContactFormId = " & iCurContactFormId

                Db_Data_Execute("Update", sCmd)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the status combo to sTestStatus, the column Contact_FormInfo_Process_Fill shows in
    ''' cmbStatusFormInfo. No date is set here.
    ''' </summary>
    Public Sub Contact_FormInfo_Edit_Process_UpdateTestStatus()
        Dim sCmd As String
        sCmd = "UPDATE tblContactForm SET sTestStatus = '" & Replace(Contact_FormInfo_Interface_cmbStatusFormInfo_Get(), "'", "''") & "' WHERE iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Update", sCmd)
    End Sub
    Public Sub Contact_FormInfo_Edit_Process_Delete()
        ' Both deletes use iCurContactFormId, so it must still hold the displayed record's id when
        ' this runs. The field rows are removed by the same key right after.
        sSql = "DELETE * FROM tblContactForm WHERE iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Delete", sSql)

        sSql = "DELETE * FROM tblContactFormField WHERE iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Delete", sSql)
    End Sub

    ''' <summary>
    ''' Unlike Contact_FormInfo_Edit_Process_Update, this always writes sUsedStatus and oTestDate,
    ''' whatever gsAppMode is, and changes no other column.
    ''' </summary>
    Public Sub Contact_FormInfo_Process_UpdateStatus()
        Dim sValue As String = Nothing
        If sSourceUpdateStatus = "Comment" Then
            sValue = Contact_FormInfo_Interface_cmbStatusFormInfo_Get()
        ElseIf sSourceUpdateStatus = "Test" Then
        End If
        sSql = "UPDATE tblContactForm SET sUsedStatus = '" & Replace(sValue, "'", "''") & "', oTestDate = #" & Now.Date.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture) & "# WHERE iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Update", sSql)
    End Sub
    Public Sub Contact_FormInfo_Process_UpdateStatusOnline()
        Dim sLink As String
        Dim sCode As String
        Dim sValue As String = Nothing

        If sSourceUpdateStatus = "Comment" Then
            sValue = Contact_FormInfo_Interface_cmbStatusFormInfo_Get()
        ElseIf sSourceUpdateStatus = "Test" Then
        End If

        ' With remote id 12 and status "Error - Other", this gives
        ' "Command=Status-Update&RemoteSubmitCommentId=12&Data=Error - Other".
        sCode = "Command=Status-Update&RemoteSubmitCommentId=" & iCurRemoteIdSubmitComment & "&Data=" & sValue
        sLink = "http://updates.example/Parts/Contact-Submitter/Update.php?" & sCode
        ' A literal # would start the fragment part of a URL and cut off the rest of the query, so
        ' it is swapped for the text "<hash>".
        sLink = sLink.Replace("#", "<hash>")
    End Sub

#End Region
#Region "FormInfo Edit - Intf Command"
    Public Sub Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Add(ByVal sValue As String)
        cmbCommandEditFormInfo.Items.Add(sValue)
    End Sub
    Public Sub Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Fill(ByVal sValue As String)
        cmbCommandEditFormInfo.Text = sValue
    End Sub
    ''' <summary>
    ''' The five commands offered for record editing. The list is added without clearing, so it is
    ''' meant to be filled once at init.
    ''' </summary>
    Public Sub Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_FillOption()
        Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Add("Add")
        Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Add("Update")
        Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Add("Delete")
        Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Add("Clear")
        Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Add("Refresh")
    End Sub
    Public Function Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Get() As String
        Return cmbCommandEditFormInfo.Text
    End Function
    Public Sub Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Clear()
        cmbCommandEditFormInfo.Items.Clear()
    End Sub
#End Region
#Region "FormInfo Edit - Events"
    Private Sub btnGoFieldFormInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoFieldFormInfo.Click
        ' Dispatches on the trimmed field command text. Text that matches none of the four
        ' commands does nothing.
        If Contact_FormInfo_Fields_Interface_cmbCommandFieldFormInfo_Get() = "Add" Then
            Contact_FormInfo_Fields_Edit_Logic_Add()
        ElseIf Contact_FormInfo_Fields_Interface_cmbCommandFieldFormInfo_Get() = "Update" Then
            Contact_FormInfo_Fields_Edit_Logic_Update()
        ElseIf Contact_FormInfo_Fields_Interface_cmbCommandFieldFormInfo_Get() = "Delete" Then
            Contact_FormInfo_Fields_Edit_Logic_Delete()
        ElseIf Contact_FormInfo_Fields_Interface_cmbCommandFieldFormInfo_Get() = "Clear" Then
            Contact_FormInfo_Fields_Edit_Logic_Clear()
        End If
    End Sub
#End Region
#Region "FormInfo Field - Events"
    Private Sub dgFieldFormInfo_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFieldFormInfo.CellContentClick
        ' Takes the id from the hidden iContactFormFieldId column, so Update and Delete act on the
        ' clicked row until another id is set.
        iCurContactFormIdField = dgFieldFormInfo.CurrentRow.Cells("iContactFormFieldId").Value
        Contact_FormInfo_Fields_Interface_dgFieldsFormInfo_FillFromGrid()
    End Sub
#End Region
#Region "FormInfo Field - Process"
    ''' <summary>
    ''' The data must be opened before dgFieldsFormInfo_Init, because Init binds the grid to
    ''' dtFormField and then addresses its columns by name.
    ''' </summary>
    Public Sub Contact_FormInfo_Fields_Process_Init()
        Contact_FormInfo_Fields_Interface_cmbCommandFieldFormInfo_FillOption()
        Contact_FormInfo_Fields_Data_Open()
        Contact_FormInfo_Fields_Interface_dgFieldsFormInfo_Init()
        Contact_FormInfo_Fields_Process_Fill()
    End Sub
#End Region
#Region "FormInfo Field - Edit"
    Public Sub Contact_FormInfo_Fields_Edit_Logic_Add()
        ' Behaves as an upsert keyed by field name within the current form: a new name is
        ' inserted, and an existing name goes to the update path.
        If Not Contact_FormInfo_Fields_Helper_IsFieldNameAvailable(FormInfo_Interface_cmbFieldNameFormInfo_Get()) Then
            Contact_FormInfo_Fields_Edit_Process_Add()
        Else
            Contact_FormInfo_Fields_Edit_Logic_Update()
        End If
        ' On the update branch the reload and refill already ran inside
        ' Contact_FormInfo_Fields_Edit_Logic_Update, so they run twice there.
        Contact_FormInfo_Fields_Data_Open()
        Contact_FormInfo_Fields_Process_Fill()
    End Sub
    Public Sub Contact_FormInfo_Fields_Edit_Logic_Update()
        If Contact_FormInfo_Fields_Helper_IsFieldNameAvailable(FormInfo_Interface_cmbFieldNameFormInfo_Get()) Then
            ' The id is looked up by name within the current form, which overrides any id chosen
            ' by clicking a grid row. Editing the name in the combo therefore targets a different
            ' row, or triggers an insert.
            iCurContactFormIdField = Contact_FormInfo_Fields_Helper_GetFieldIdFromName(FormInfo_Interface_cmbFieldNameFormInfo_Get())
            Contact_FormInfo_Fields_Edit_Process_Update()
        Else
            Contact_FormInfo_Fields_Edit_Process_Add()
        End If
        Contact_FormInfo_Fields_Data_Open()
        Contact_FormInfo_Fields_Process_Fill()
    End Sub
    Public Sub Contact_FormInfo_Fields_Edit_Logic_Delete()
        ' Deletes the row whose id is in iCurContactFormIdField, the last clicked, inserted or
        ' looked-up field. It does not use the name in the combo.
        Contact_FormInfo_Fields_Edit_Process_Delete()
        Contact_FormInfo_Fields_Data_Open()
        Contact_FormInfo_Fields_Process_Fill()
    End Sub
    Public Sub Contact_FormInfo_Fields_Edit_Logic_Clear()
        FormInfo_Interface_cmbFieldNameFormInfo_Fill("")
        FormInfo_Interface_cmbFieldValueFormInfo_Fill("")
    End Sub
#End Region
#Region "FormInfo Field - Edit Process"
    Public Sub Contact_FormInfo_Fields_Edit_Process_Add()
        Dim sCmd As String

        ' The form id is inlined as a number, so it must be a real id, not -1, for the new row to
        ' belong to the record on display.
        sCmd = "INSERT INTO tblContactFormField(iContactFormId, sFieldName,sFieldValue)" _
            & " VALUES(" & iCurContactFormId & ",'" & Replace(FormInfo_Interface_cmbFieldNameFormInfo_Get(), "'", "''") & "','" & Replace(FormInfo_Interface_cmbFieldValueFormInfo_Get(), "'", "''") & "')"
        Db_Data_Execute("Insert", sCmd)
        ' The newest field is taken to be the one with the highest id in the whole table, so later
        ' Update/Delete calls act on it.
        iCurContactFormIdField = Contact_FormInfo_Fields_Helper_GetNewFieldId()
    End Sub
    Public Sub Contact_FormInfo_Fields_Edit_Process_Update()
        Dim sCmd As String

        sCmd = "UPDATE tblContactFormField" _
            & " SET sFieldName = '" & Replace(FormInfo_Interface_cmbFieldNameFormInfo_Get(), "'", "''") & "',sFieldValue = '" & Replace(FormInfo_Interface_cmbFieldValueFormInfo_Get(), "'", "''") & "' " _
            & " WHERE iContactFormFieldId = " & iCurContactFormIdField
        Db_Data_Execute("Update", sCmd)
    End Sub
    Public Sub Contact_FormInfo_Fields_Edit_Process_Delete()
        sSql = "DELETE FROM tblContactFormField WHERE iContactFormFieldId = " & iCurContactFormIdField
        Db_Data_Execute("Delete", sSql)
    End Sub
#End Region
#Region "FormInfo Field - Fill Process"
    Public Sub Contact_FormInfo_Fields_Process_Fill()
        ' The grid has been bound to dtFormField since dgFieldsFormInfo_Init, so reloading that
        ' table and refreshing is enough to show the current form's fields.
        Contact_FormInfo_Fields_Data_Open()
        Contact_FormInfo_Fields_Interface_dgFieldsFormInfo_Fill()
    End Sub
#End Region
#Region "FormInfo Field - Helper"
    Public Function Contact_FormInfo_Fields_Helper_GetNewFieldId() As Long
        Dim lId As Long = -1
        Dim sSql As String = "SELECT iContactFormFieldId FROM tblContactFormField ORDER BY iContactFormFieldId DESC"
        Db_Data_Execute("Select", sSql)
        If dtQuery.Rows.Count > 0 Then
            lId = dtQuery.Rows(0)("iContactFormFieldId")
        End If
        Return lId
    End Function
    ''' <summary>
    ''' Matches the exact trimmed name within the current form only. When the name appears more than
    ''' once, the first returned row's id is used, and -1 means none.
    ''' </summary>
    Public Function Contact_FormInfo_Fields_Helper_GetFieldIdFromName(ByVal sFieldName As String) As Long
        Dim lResult As Long = -1
        Dim sSql As String = "SELECT iContactFormFieldId FROM tblContactFormField WHERE sFieldName = '" & Replace(sFieldName, "'", "''") & "' AND iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Select", sSql)
        If dtQuery.Rows.Count > 0 Then
            lResult = dtQuery.Rows(0)("iContactFormFieldId")
        End If
        Return lResult
    End Function
    ''' <summary>
    ''' True means a field with this name already exists for the current form. Both edit paths rely
    ''' on that meaning to choose between insert and update.
    ''' </summary>
    Public Function Contact_FormInfo_Fields_Helper_IsFieldNameAvailable(ByVal sFieldName As String) As Boolean
        Dim bFound As Boolean = False
        Dim sSql As String = "SELECT iContactFormFieldId FROM tblContactFormField WHERE sFieldName = '" & Replace(sFieldName, "'", "''") & "' AND iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Select", sSql)
        If dtQuery.Rows.Count > 0 Then
            bFound = True
        End If
        Return bFound
    End Function
#End Region
#Region "FormInfo Field - Interface"
    Public Function Contact_FormInfo_Fields_Interface_cmbCommandFieldFormInfo_Get() As String
        Return cmbCommandFieldFormInfo.Text.Trim
    End Function
    Public Sub Contact_FormInfo_Fields_Interface_cmbCommandFieldFormInfo_FillOption()
        cmbCommandFieldFormInfo.Items.Clear()
        cmbCommandFieldFormInfo.Items.Add("Add")
        cmbCommandFieldFormInfo.Items.Add("Update")
        cmbCommandFieldFormInfo.Items.Add("Delete")
        cmbCommandFieldFormInfo.Items.Add("Clear")
    End Sub
    Public Sub Contact_FormInfo_Fields_Data_Open()
        ' Here the form id goes through a "?" parameter on cmDb. It is cleared afterwards so it is
        ' not left on that command.
        sSql = "SELECT * FROM tblContactFormField WHERE iContactFormId = ?"
        cmDb.Parameters.Clear()
        cmDb.Parameters.AddWithValue("?", iCurContactFormId)
        mDb.Db_Data_Execute2("Select", sSql, dtFormField)
        cmDb.Parameters.Clear()
    End Sub
    Public Sub Contact_FormInfo_Fields_Interface_dgFieldsFormInfo_Init()
        dgFieldFormInfo.DataSource = dtFormField
        ' Both id columns stay in the bound table but are hidden. The grid click handler still
        ' reads iContactFormFieldId from the hidden cell.
        dgFieldFormInfo.Columns("iContactFormFieldId").Visible = False
        dgFieldFormInfo.Columns("iContactFormId").Visible = False
        dgFieldFormInfo.Columns("sFieldName").HeaderText = "Field"
        dgFieldFormInfo.Columns("sFieldValue").HeaderText = "Value"
    End Sub
    Public Sub Contact_FormInfo_Fields_Interface_dgFieldsFormInfo_Fill()
        dgFieldFormInfo.Refresh()
    End Sub
    Public Sub Contact_FormInfo_Fields_Interface_dgFieldsFormInfo_FillFromGrid()
        ' A DBNull cell gives an empty string through ToString, so an empty value shows as blank
        ' text.
        FormInfo_Interface_cmbFieldNameFormInfo_Fill(dgFieldFormInfo.CurrentRow.Cells("sFieldName").Value.ToString)
        FormInfo_Interface_cmbFieldValueFormInfo_Fill(dgFieldFormInfo.CurrentRow.Cells("sFieldValue").Value.ToString)
    End Sub
    Public Function FormInfo_Interface_cmbFieldNameFormInfo_Get() As String
        Return cmbFieldNameFormInfo.Text.Trim
    End Function
    Public Sub FormInfo_Interface_cmbFieldNameFormInfo_Fill(ByVal sValue As String)
        cmbFieldNameFormInfo.Text = sValue
    End Sub
    Public Function FormInfo_Interface_cmbFieldValueFormInfo_Get() As String
        Return cmbFieldValueFormInfo.Text.Trim
    End Function
    Public Sub FormInfo_Interface_cmbFieldValueFormInfo_Fill(ByVal sValue As String)
        cmbFieldValueFormInfo.Text = sValue
    End Sub
#End Region
End Class
