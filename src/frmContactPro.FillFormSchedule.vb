Imports WindowsApplication1.modCommon


Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form
    Private sTestPhaseFillForm As String, bOnAutoReview As Boolean, bDoNotSubmitForm As Boolean
    Private sTestStatusSubmitCommentProgress As String
    Private sModeContextMenu As String, sFieldValueContextMenu As String
    Private sPhaseSchedule As String, sTestStatusSchedule As String
    Private iOnSchedule As Long, iIntervalSchedule As Long, iContactListIdSchedule As Long
    Private iCycleSchedule As Long, iTotalSubmitSchedule As Long

    ''' <summary>
    ''' Fill sets the combo text rather than selecting an item, so "By Submit Button Name" shows as
    ''' the default even though nothing is selected.
    ''' </summary>
    Sub FillForm_Command_Interface_cmbValue1FillFormCommand_FillOption_SubmitFormType()
        FillForm_Command_Interface_cmbValue1FillFormCommand_Clear()
        FillForm_Command_Interface_cmbValue1FillFormCommand_Add("By Form Action")
        FillForm_Command_Interface_cmbValue1FillFormCommand_Add("By Form First")
        FillForm_Command_Interface_cmbValue1FillFormCommand_Add("By Form Name")
        FillForm_Command_Interface_cmbValue1FillFormCommand_Add("By Submit Button Name")

        FillForm_Command_Interface_cmbValue1FillFormCommand_Fill("By Submit Button Name")

    End Sub

    Sub FillForm_Command_Interface_cmbValue1FillFormCommand_FillOption_Status()
        FillForm_Command_Interface_cmbValue1FillFormCommand_Clear()
        For i = 0 To asUsedStatus.Length - 1

            FillForm_Command_Interface_cmbValue1FillFormCommand_Add(asUsedStatus(i))
        Next
        ' "Success" is set as the text whether or not it appears in asUsedStatus.
        FillForm_Command_Interface_cmbValue1FillFormCommand_Fill("Success")
    End Sub

    Function FillForm_Command_Interface_cmbValue1FillFormCommand_Get() As String
        Return cmbValue1FillFormCommand.Text.Trim
    End Function

    Sub FillForm_Command_Interface_cmbValue1FillFormCommand_Clear()
        cmbValue1FillFormCommand.Items.Clear()
    End Sub

    Sub FillForm_Command_Interface_cmbValue2FillFormCommand_Add(ByVal sValue As String)
        cmbValue2FillFormCommand.Items.Add(sValue)
    End Sub

    Sub FillForm_Command_Interface_cmbValue2FillFormCommand_Fill(ByVal sValue As String)
        cmbValue2FillFormCommand.Text = sValue
    End Sub

    Sub FillForm_Command_Interface_cmbValue2FillFormCommand_FillOption()
        FillForm_Command_Interface_cmbValue2FillFormCommand_Clear()

        FillForm_Command_Interface_cmbValue2FillFormCommand_Add("Test")

    End Sub

    Sub FillForm_Command_Interface_cmbValue2FillFormCommand_FillOption_SubmitFormValue()
        FillForm_Command_Interface_cmbValue2FillFormCommand_Clear()

        FillForm_Command_Interface_cmbValue2FillFormCommand_Add("Send")
        FillForm_Command_Interface_cmbValue2FillFormCommand_Add("Submit")
    End Sub

    Function FillForm_Command_Interface_cmbValue2FillFormCommand_Get() As String
        Return cmbValue2FillFormCommand.Text.Trim
    End Function

    Sub FillForm_Command_Interface_cmbValue2FillFormCommand_Clear()
        cmbValue2FillFormCommand.Items.Clear()
    End Sub

    Sub FillForm_Command_Interface_lblStatusFillForm_Fill(ByVal sValue As String)
        lblStatusFillForm.Text = sValue
    End Sub
    'Logic 
    Sub FillForm_Command_Custom_Logic_Start()
        FillForm_Command_Custom_Logic_Reset()
        FillForm_Command_Custom_Logic_Set()

    End Sub

    Sub FillForm_Command_Custom_Logic_Reset()
        lblTitle1FillFormCommand.Visible = False
        cmbValue1FillFormCommand.Visible = False

        lblTitle2FillFormCommand.Visible = False
        cmbValue2FillFormCommand.Visible = False

        btnGoFillFormCommand.Text = "Go"

        FillForm_Command_Interface_cmbValue1FillFormCommand_Fill("")
        FillForm_Command_Interface_cmbValue2FillFormCommand_Fill("")

        FillForm_Command_Interface_lblStatusFillForm_Fill("-")

    End Sub

    ''' <summary>
    ''' Reset runs first and hides every value control, so this method only has to show the controls
    ''' the chosen command uses. Any other command leaves them hidden.
    ''' </summary>
    Sub FillForm_Command_Custom_Logic_Set()
        If FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Submit Form" Then
            lblTitle1FillFormCommand.Visible = True
            cmbValue1FillFormCommand.Visible = True

            lblTitle2FillFormCommand.Visible = True
            cmbValue2FillFormCommand.Visible = True

            lblTitle1FillFormCommand.Text = "Type:"
            lblTitle2FillFormCommand.Text = "Value:"


            FillForm_Command_Interface_cmbValue1FillFormCommand_FillOption_SubmitFormType()
            FillForm_Command_Interface_cmbValue2FillFormCommand_FillOption_SubmitFormValue()
            ' The option lists are filled first, then overwritten with the current contact's
            ' stored submit type and value, so the saved setting shows instead of the default.
            FillForm_Command_Interface_cmbValue1FillFormCommand_Fill(Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_Get)
            FillForm_Command_Interface_cmbValue2FillFormCommand_Fill(Contact_FormInfo_Interface_cmbSubmitValue_Get)

        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Update Status" Then
            lblTitle1FillFormCommand.Visible = True
            cmbValue1FillFormCommand.Visible = True

            lblTitle1FillFormCommand.Text = "Status:"
            btnGoFillFormCommand.Text = "Update"

            FillForm_Command_Interface_cmbValue1FillFormCommand_FillOption_Status()

        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Input Custom Value" Then
            lblTitle1FillFormCommand.Visible = True
            lblTitle1FillFormCommand.Text = "Value:"
            cmbValue1FillFormCommand.Visible = True

            FillForm_Command_Interface_cmbValue1FillFormCommand_FillOption_Number()

        End If

    End Sub

    Private Sub cmbCommandFillFormCommand_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbCommandFillFormCommand.SelectedIndexChanged

        FillForm_Command_Custom_Logic_Start()

    End Sub

    Private Sub btnGoFillFormCommand_Click(sender As System.Object, e As System.EventArgs) Handles btnGoFillFormCommand.Click

        If FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Test" _
            Or FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Test - Do Not Submit Form" Then
            FillForm_Logic_Test()

        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Fill Form" Then
            FillForm_Command_Test_Process_FillForm()

        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Input Custom Value" Then

            ' The custom value is passed to the context-menu add through shared fields, with the
            ' mode fixed to "By Name".
            sModeContextMenu = "By Name"
            sFieldValueContextMenu = FillForm_Command_Interface_cmbValue1FillFormCommand_Get()

            FillForm_ContextMenu_Logic_Add()


        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Submit Form" Then
            FillForm_Command_Logic_SubmitForm_Start()


        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Update Status" Then
            FillForm_Command_UpdateStatus_Logic_Start()
        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Go To Contact List Tab" Then
            FillForm_Logic_GoToContactListTab()
        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Go To Form Tab" Then
            FillForm_Logic_GoToFormTab()
        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Open Url In Browser" Then
            FillForm_Logic_OpenUrlInBrowser()
        End If

    End Sub

    Private Sub btnUpdateSchedule_Click(sender As System.Object, e As System.EventArgs)


    End Sub

    Private Sub wbFillForm_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbFillForm.DocumentCompleted

        ' DocumentCompleted also fires for each frame or iframe on the page. Only the event for
        ' the browser's own top-level URL is handled, so a page with frames is filled and
        ' confirmed once.
        If e.Url.Equals(wbFillForm.Url.ToString) = False Then
            Exit Sub
        End If

        ' This is a two-step phase flag. "Submit" means the contact page has just loaded and
        ' should be filled. "Confirm" means the next load is treated as the page returned after
        ' submitting.
        If sTestPhaseFillForm = "Submit" Then
            If gsAppMode = "Submit" Or bOnAutoReview = True Then
            End If

            FillForm_Command_Test_Logic_HandleDocumentCompleted()

        ElseIf sTestPhaseFillForm = "Confirm" Then
            FillForm_Process_Confirm()

            If gsAppMode = "Submit" Then

            End If

            FillForm_Logic_HandleAfterSubmitForm()
        End If


    End Sub

    Sub FillForm_Logic_HandleAfterSubmitForm()

    End Sub

    Sub FillForm_Logic_Test()
        ' The progress log is cleared and restarted at each test. Later status updates append one
        ' line each.
        FillForm_Command_Test_Process_EmptyStatus()
        FillForm_Command_Test_Process_UpdateStatus("+ Open Url In Browser")


        ' Any other command leaves bDoNotSubmitForm at its previous value. Only the two test
        ' commands call this method.
        If FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Test" Then
            bDoNotSubmitForm = False
        ElseIf FillForm_Command_Interface_cmbCommandFillFormCommand_Get = "Test - Do Not Submit Form" Then
            bDoNotSubmitForm = True
        End If


        FillForm_Command_Test_Process_Start()
    End Sub

    Sub FillForm_Command_Test_Process_Start()
        sTestPhaseFillForm = "Submit"

        wbFillForm.Navigate(Contact_FormInfo_Interface_cmbUrlFormInfo_Get)
    End Sub

    Sub FillForm_Command_Test_Logic_HandleDocumentCompleted()
        FillForm_Command_Test_Process_FillForm()

        ' The phase is switched before submitting because the submit navigates and raises
        ' DocumentCompleted later. When bDoNotSubmitForm is True, the phase still becomes
        ' "Confirm", so the next page load in this browser is logged as a submitted message.
        sTestPhaseFillForm = "Confirm"


        If bDoNotSubmitForm = False Then
            FillForm_Command_Test_Process_SubmitForm()
        End If

    End Sub

    Sub FillForm_Process_OpenUrlInBrowser()
        Process.Start(Contact_FormInfo_Interface_cmbUrlFormInfo_Get)
    End Sub

    Sub FillForm_Command_Test_Process_FillForm()
        FillForm_Process_FillForm(wbFillForm, dtFormField)
    End Sub

    ' Fills the page of the given browser, the fill form's or the schedule's, from its form's field
    ' rows.
    Sub FillForm_Process_FillForm(ByVal wbFillForm As WebBrowser, ByVal dtFormField As DataTable)

        Dim lNotFoundCount As Long
        Dim sField, sFieldAlias As String
        Dim sFieldValue As String

        ' Each row maps a page element id (sFieldName) to an alias (sFieldValue). Rows whose
        ' element id is not on the page are skipped without counting. A "[click]" row keeps the
        ' element's own value, which the click sends.
        For i = 0 To dtFormField.Rows.Count - 1
            sField = dtFormField.Rows(i).Item("sFieldName")
            sFieldAlias = dtFormField.Rows(i).Item("sFieldValue")
            If Not IsNothing(wbFillForm.Document.GetElementById(sField)) Then

                If IsNothing(wbFillForm.Document.GetElementById(sFieldAlias)) AndAlso sFieldAlias <> "[click]" Then
                    lNotFoundCount += 1
                    wbFillForm.Document.GetElementById(sField).SetAttribute("value", "Not Found ")
                End If

                sFieldValue = ""
                sFieldValue = FillForm_Command_Test_Process_GetFieldValue(sFieldAlias)

                If sFieldAlias = "[message]" Then
                    sFieldValue = sFieldValue & vbNewLine & vbNewLine & App_Account_Helper_GetPoweredBy()
                End If

                ' The "[click]" alias clicks the element instead of setting its value, for
                ' checkboxes, radio buttons or buttons.
                If sFieldValue <> "[click]" Then
                    wbFillForm.Document.GetElementById(sField).SetAttribute("value", sFieldValue)
                Else
                    wbFillForm.Document.GetElementById(sField).InvokeMember("click")

                End If

            Else

            End If

        Next

    End Sub

    Sub FillForm_Command_Test_Process_SubmitForm()

        If App_Account_Logic_Check() = False Then
            MsgBox("You Have Reached Your Account Limit")
            Exit Sub
        End If


        ' The phase is set before InvokeMember("submit"), so the page load the submit triggers is
        ' handled as confirmation. If the account limit is reached, the method exits first and
        ' leaves the phase as it was.
        sTestPhaseFillForm = "Confirm"
        FillForm_Process_SubmitForm(wbFillForm, sCurSubmitFormType, sCurSubmitFormValue)
    End Sub

    ' Submits the page of the given browser, the fill form's or the schedule's, as the form's submit
    ' type and value say. False when there was nothing to submit.
    Function FillForm_Process_SubmitForm(ByVal wbFillForm As WebBrowser, ByVal sCurSubmitFormType As String, ByVal sCurSubmitFormValue As String) As Boolean


        If sCurSubmitFormType = "By Form Name" Or sCurSubmitFormType = "Submit By Form - Name" Then

            If IsNothing(wbFillForm.Document.Forms.Item(sCurSubmitFormValue)) = False Then
                wbFillForm.Document.Forms.Item(sCurSubmitFormValue).InvokeMember("submit")
                Return True

            Else
                FillForm_Command_Interface_lblStatusFillForm_Fill(" Form Name Not Found")

            End If


        ElseIf sCurSubmitFormType = "By First Form " Or sCurSubmitFormType = "By Form First" Or sCurSubmitFormType = "Submit By Form - First" Then


            If wbFillForm.Document.Forms.Count > 0 Then
                wbFillForm.Document.Forms.Item(0).InvokeMember("submit")
                Return True

            Else
                FillForm_Command_Interface_lblStatusFillForm_Fill(" First Form Not Found")

            End If


        ElseIf sCurSubmitFormType = "By Form Action" Or sCurSubmitFormType = "Submit By Form - Action" Then
            ' Only the first form whose action contains the value, ignoring case, is submitted.
            ' For example, "contact" matches an action of "/Contact-Us.php".
            For i = 0 To wbFillForm.Document.Forms.Count - 1

                If wbFillForm.Document.Forms.Item(i).GetAttribute("action").ToLower.Contains(sCurSubmitFormValue.ToLower) Then
                    wbFillForm.Document.Forms.Item(i).InvokeMember("submit")
                    Return True
                End If

            Next

            FillForm_Command_Interface_lblStatusFillForm_Fill(" Form Action Not Found")

        ElseIf sCurSubmitFormType = "By Submit Button Name" Or sCurSubmitFormType = "Submit By Button - Name" Then
            ' Every input whose value attribute contains the text, ignoring case, is clicked, not
            ' only the first. For example, "Send" matches both "Send" and "Send Message".
            Dim IsFound As Boolean = False

            Dim inputElemColl As HtmlElementCollection = wbFillForm.Document.GetElementsByTagName("input")
            For Each inputElem As HtmlElement In inputElemColl
                If inputElem.GetAttribute("value").ToLower.Contains(sCurSubmitFormValue.ToLower) Then
                    IsFound = True
                    inputElem.InvokeMember("click")

                End If
            Next

            If IsFound = True Then
                Return True
            Else
                FillForm_Command_Interface_lblStatusFillForm_Fill("Submit Button Name Not Found")

            End If


        End If


    End Function

    ''' <summary>
    ''' Known bracketed aliases are replaced by the matching message field. Any other text is
    ''' returned unchanged and typed into the field as a fixed value.
    ''' </summary>
    Function FillForm_Command_Test_Process_GetFieldValue(ByVal sFieldAlias As String) As String
        If sFieldAlias = "[name]" Then
            Return MessageList_Message_Interface_txtNameMessage_Get()

        ElseIf sFieldAlias = "[last_name]" Then
            Return MessageList_Message_Interface_txtLastNameMessage_Get()

        ElseIf sFieldAlias = "[email]" Then
            Return MessageList_Message_Interface_txtEmailMessage_Get()

        ElseIf sFieldAlias = "[url]" Then
            Return MessageList_Message_Interface_txtUrlMessage_Get()

        ElseIf sFieldAlias = "[message]" Then
            Return MessageList_Message_Interface_txtMessageMessage_Get()
        ElseIf sFieldAlias = "[company]" Then
            Return MessageList_Message_Interface_txtCompanyMessage_Get()
        ElseIf sFieldAlias = "[address]" Then
            Return MessageList_Message_Interface_txtAddressMessage_Get()

        ElseIf sFieldAlias = "[phone]" Then
            Return MessageList_Message_Interface_txtPhoneMessage_Get()
        ElseIf sFieldAlias = "[subject]" Then
            Return MessageList_Message_Interface_txtSubjectMessage_Get()

        ElseIf sFieldAlias = "[city]" Then
            Return MessageList_Message_Interface_txtCityMessage_Get()
        ElseIf sFieldAlias = "[state]" Then
            Return MessageList_Message_Interface_txtStateMessage_Get()

        ElseIf sFieldAlias = "[zip]" Then
            Return MessageList_Message_Interface_txtZipMessage_Get()
        ElseIf sFieldAlias = "[country]" Then
            Return MessageList_Message_Interface_txtCountryMessage_Get()
        ElseIf sFieldAlias = "[click]" Then
            Return "[click]"
        Else

            Return sFieldAlias
        End If
    End Function

    Sub FillForm_Process_Confirm()

        If gsAppMode = "Submit" Then

        End If
        FillForm_Command_Test_Process_UpdateStatus(" - Message Submitted")

    End Sub

    Sub FillForm_Command_Test_Process_EmptyStatus()
        sTestStatusSubmitCommentProgress = ""
    End Sub

    Sub FillForm_Command_Test_Process_UpdateStatus(ByVal sTestStatus As String)
        ' Each status is appended as its own line, so the log keeps the whole sequence of one test
        ' run.
        sTestStatusSubmitCommentProgress = sTestStatusSubmitCommentProgress & sTestStatus & vbNewLine
    End Sub

    ''' <summary>
    ''' The submit type and value are read from the combos at click time and kept in shared fields
    ''' that the submit routine reads.
    ''' </summary>
    Sub FillForm_Command_Logic_SubmitForm_Start()
        sCurSubmitFormType = FillForm_Command_Interface_cmbValue1FillFormCommand_Get()
        sCurSubmitFormValue = FillForm_Command_Interface_cmbValue2FillFormCommand_Get()

        FillForm_Command_Test_Process_SubmitForm()

        Contact_FormInfo_Interface_cmbStatusFormInfo_Fill(FillForm_Command_Interface_cmbValue2FillFormCommand_Get)

        ' The submit value is saved for the current contact id before the contact info is
        ' refreshed from stored data.
        FillForm_Command_Process_UpdateSubmitFormValue()

        Contact_FormInfo_Logic_Fill()
    End Sub

    '// Update Status
    Sub FillForm_Command_UpdateStatus_Logic_Start()
        FillForm_Command_UpdateStatus_Process_Start()
        FillForm_Command_UpdateStatus_Process_UpdateFormInfo()

        FillForm_Command_Process_UpdateStatus()
        Contact_FormInfo_Logic_Fill()


        If FillForm_Interface_chkAutoNext_Get() = True Then
            Contact_FormInfo_Logic_MoveNext()
            FillForm_Logic_Test()

        End If

    End Sub

    Sub FillForm_Command_UpdateStatus_Process_Start()
        ' Single quotes are doubled so a status containing an apostrophe stays inside the SQL
        ' string literal.
        sSql = "UPDATE tblContactForm SET sTestStatus = '" & Replace(FillForm_Command_Interface_cmbValue1FillFormCommand_Get(), "'", "''") & "' WHERE iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Update", sSql)
    End Sub

    Sub FillForm_Command_UpdateStatus_Process_UpdateFormInfo()
        Contact_FormInfo_Interface_cmbStatusFormInfo_Fill(FillForm_Command_Interface_cmbValue1FillFormCommand_Get)
    End Sub


    Sub FillForm_Command_Process_UpdateStatus()

        Dim sSql As String

        sSql = "UPDATE tblContactForm SET sUsedStatus = '" & Replace(FillForm_Command_Interface_cmbValue1FillFormCommand_Get(), "'", "''") & "' WHERE iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Update", sSql)

    End Sub

    Sub FillForm_Command_Process_UpdateSubmitFormValue()

        Dim sSql As String

        sSql = "UPDATE tblContactForm SET sSubmitValue = '" & Replace(FillForm_Command_Interface_cmbValue2FillFormCommand_Get(), "'", "''") & "' WHERE iContactFormId = " & iCurContactFormId
        Db_Data_Execute("Update", sSql)

    End Sub

    Private Sub btnSetSchedule_Click(sender As System.Object, e As System.EventArgs) Handles btnAddSelected.Click
        Schedule_Process_Update()
        Schedule_Process_Set()
    End Sub

    Private Sub btnResetSchedule_Click_1(sender As System.Object, e As System.EventArgs) Handles btnResetSchedule.Click
        Schedule_Stat_Logic_Reset()

        Schedule_Submit_Process_Reset()

    End Sub

    Private Sub btnResetScheduleAllTime_Click(sender As System.Object, e As System.EventArgs) Handles btnResetScheduleAllTime.Click
        Schedule_Stat_Logic_ResetAllTime()
    End Sub

    Private Sub btnStartInterval_Click(sender As System.Object, e As System.EventArgs) Handles btnAddAll.Click
        ' The stats are set and the run state is reset before starting, so each start begins from
        ' the first contact of the run.
        Schedule_Stat_Process_SetStat()
        Schedule_Submit_Process_Reset()
        Schedule_Submit_Process_Start()

    End Sub

    Private Sub wbSchedule_DocumentCompleted_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbSchedule.DocumentCompleted

        ' Frame loads are ignored here for the same reason as in the fill-form browser. Only the
        ' top-level page drives the schedule phases.
        If e.Url.Equals(wbSchedule.Url.ToString) = False Then
            Exit Sub
        End If

        If sPhaseSchedule = "FillForm" Then
            If gsAppMode = "Submit" Or bOnAutoReview = True Then

            End If

            Schedule_Submit_Logic_HandleDocumentCompleted_AtSubmitPhase()
            If gsAppMode = "Test" Then

            End If

        ElseIf sPhaseSchedule = "Confirm" Then
            Schedule_Submit_Process_HandleDocumentCompleted_AtConfirmPhase()

            If bOnAutoReview = True Then

            End If
        End If
    End Sub

    Private Sub chkOnSchedule_CheckedChanged_1(sender As System.Object, e As System.EventArgs) Handles chkOnSchedule.CheckedChanged
        Schedule_Process_UpdateOn()
    End Sub

    ''' <summary>
    ''' The phase moves to "Confirm" and the page timer starts before the submit. If the submit
    ''' reports failure, no confirming page load is expected, so the run moves straight to the next
    ''' contact.
    ''' </summary>
    Sub Schedule_Submit_Logic_HandleDocumentCompleted_AtSubmitPhase()
        Schedule_Submit_Process_FillForm()
        sPhaseSchedule = "Confirm"

        Schedule_Submit_PageTimeLimit_Process_Start()
        Dim IsSuccess = Schedule_Submit_Process_SubmitForm()
        If IsSuccess = False Then
            Schedule_Submit_Process_Next()
        End If

    End Sub
    Sub Schedule_Process_Init()
        ' Script errors on the loaded pages are suppressed so no script-error dialog stops an
        ' unattended scheduled run.
        wbSchedule.ScriptErrorsSuppressed = True
        Schedule_Process_Set()
        Schedule_Process_Fill()
        Schedule_Interface_cmbContactListSchedule_FillOption()
        Schedule_Interface_cmbStatusSchedule_FillOption()
        Schedule_Interface_cmbInterval_FillOption()

        Schedule_Repeat_Logic_Init()
        Schedule_Stat_Logic_Init()

        Schedule_Submit_PageTimeLimit_Process_Init()
        Schedule_List_Process_Init()
        If iOnSchedule = 0 Then
            Schedule_Repeat_Process_Check()
        End If

    End Sub

    Sub Schedule_Process_Fill()
        Schedule_Interface_chkOnSchedule_Fill(iOnSchedule)
        Schedule_Interface_cmbContactListSchedule_FillSelected()
        Schedule_Interface_cmbInterval_Fill(iIntervalSchedule)
        Schedule_Interface_cmbStatusSchedule_Fill(sTestStatusSchedule)

    End Sub
    Sub Schedule_Process_Set()
        ' Each schedule setting is one row in tblValue, keyed by category, group and description.
        iOnSchedule = mDb.Db_GetDataLong(0, "SELECT iValue FROM tblValue WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc = 'On'", "iValue")
        iContactListIdSchedule = mDb.Db_GetDataLong(0, "SELECT iValue FROM tblValue WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc = 'ContactListId'", "iValue")
        iIntervalSchedule = mDb.Db_GetDataLong(0, "SELECT iValue FROM tblValue WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc = 'Interval'", "iValue")
        sTestStatusSchedule = mDb.Db_GetDataString(0, "SELECT sValue FROM tblValue WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc = 'Status'", "sValue")

    End Sub


    Sub Schedule_Process_UpdateOn()
        sSql = "UPDATE tblValue SET iValue = " & Schedule_Interface_chkOnSchedule_Get & "  WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc = 'On'"
        Db_Data_Execute("Update", sSql)

    End Sub

    Sub Schedule_Process_Update()
        sSql = "UPDATE tblValue SET iValue = " & Schedule_Interface_chkOnSchedule_Get & "  WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc = 'On'"
        Db_Data_Execute("Update", sSql)

        iContactListIdSchedule = Contact_List_Helper_GetContactListId(Schedule_Interface_cmbContactListSchedule_Get)
        sSql = "UPDATE tblValue SET iValue = " & iContactListIdSchedule & "  WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc = 'ContactListId'"
        Db_Data_Execute("Update", sSql)

        ' Val reads only the leading number, and text with no leading number gives 0. For example,
        ' "15 min" is stored as 15 and "abc" as 0.
        sSql = "UPDATE tblValue SET iValue = " & CLng(Val(Schedule_Interface_cmbInterval_Get)) & "  WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc = 'Interval'"
        Db_Data_Execute("Update", sSql)

        sSql = "UPDATE tblValue SET sValue = '" & Replace(Schedule_Interface_cmbStatusSchedule_Get, "'", "''") & "'  WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc = 'Status'"
        Db_Data_Execute("Update", sSql)

    End Sub

    Sub Schedule_Interface_chkOnSchedule_Fill(ByVal bValue As Boolean)
        chkOnSchedule.Checked = bValue
    End Sub

    ''' <summary>
    ''' The CheckState value is converted to Boolean, so Unchecked (0) gives False, and both Checked
    ''' (1) and Indeterminate (2) give True.
    ''' </summary>
    Function Schedule_Interface_chkOnSchedule_Get() As Boolean
        Return chkOnSchedule.CheckState
    End Function

    Sub Schedule_Interface_cmbContactListSchedule_Add(ByVal sValue As String)
        cmbContactListSchedule.Items.Add(sValue)
    End Sub

    Sub Schedule_Interface_cmbInterval_Add(ByVal sValue As String)
        cmbValue1ScheduleList.Items.Add(sValue)
    End Sub

    Sub Schedule_Interface_cmbInterval_Fill(ByVal sValue As String)
        cmbValue1ScheduleList.Text = sValue
    End Sub

    Private Sub Schedule_Interface_cmbInterval_FillOption()
        Schedule_Interface_cmbInterval_Clear()

        ' This produces 51 interval options, 0 through 50 inclusive.
        For i = 0 To 50


            Schedule_Interface_cmbInterval_Add(i)
        Next
    End Sub

    Function Schedule_Interface_cmbInterval_Get() As String
        Return cmbValue1ScheduleList.Text.Trim
    End Function

    Sub Schedule_Interface_cmbInterval_Clear()
        cmbValue1ScheduleList.Items.Clear()
    End Sub

    Sub Schedule_Interface_cmbStatusSchedule_Add(ByVal sValue As String)
        cmbStatusSchedule.Items.Add(sValue)
    End Sub

    Sub Schedule_Interface_cmbStatusSchedule_Fill(ByVal sValue As String)
        cmbStatusSchedule.Text = sValue
    End Sub

    Private Sub Schedule_Interface_cmbStatusSchedule_FillOption()
        Schedule_Interface_cmbStatusSchedule_Clear()

        ' "All" is always the first option, ahead of the statuses from asTestStatus.
        Schedule_Interface_cmbStatusSchedule_Add("All")
        For i = 0 To asTestStatus.Length - 1
            Schedule_Interface_cmbStatusSchedule_Add(asTestStatus(i))
        Next
    End Sub

    Function Schedule_Interface_cmbStatusSchedule_Get() As String
        Return cmbStatusSchedule.Text.Trim
    End Function

    Sub Schedule_Interface_cmbStatusSchedule_Clear()
        cmbStatusSchedule.Items.Clear()
    End Sub

    Sub Schedule_Interface_lblStartSchedule_Fill(ByVal sValue As String)
        lblStartSchedule.Text = sValue
    End Sub

    Sub Schedule_Interface_lblTotalSchedule_Fill(ByVal sValue As String)
    End Sub

    Sub Schedule_Interface_lblLastSchedule_Fill(ByVal sValue As String)
    End Sub


    Sub Schedule_Error_Logic_Init()

    End Sub


    Private Sub cmbContactListSchedule_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbContactListSchedule.SelectedIndexChanged
        Schedule_ContactList_Logic_AddToResultList()
    End Sub

    Sub Schedule_ContactList_Logic_AddToResultList()
        Schedule_ContactList_Interface_lstResultList_FillOption(Schedule_Interface_cmbContactListSchedule_Get)
    End Sub

    Sub Schedule_ContactList_Interface_lstResultList_Fill(ByVal sValue As String)
        lstResultList.Text = sValue
    End Sub


    Sub FillForm_Logic_Init()
        cmbCommandFillFormCommand.Items.Clear()
        cmbCommandFillFormCommand.Items.Add("Test")
        cmbCommandFillFormCommand.Items.Add("Test - Do Not Submit Form")
        cmbCommandFillFormCommand.Items.Add("Fill Form")
        cmbCommandFillFormCommand.Items.Add("Submit Form")
        cmbCommandFillFormCommand.Items.Add("Update Status")
        cmbCommandFillFormCommand.Items.Add("Input Custom Value")
        cmbCommandFillFormCommand.Items.Add("Go To Contact List Tab")
        cmbCommandFillFormCommand.Items.Add("Go To Form Tab")
        cmbCommandFillFormCommand.Items.Add("Open Url In Browser")
        FillForm_Command_Custom_Logic_Reset()
    End Sub

    Function FillForm_Command_Interface_cmbCommandFillFormCommand_Get() As String
        Return cmbCommandFillFormCommand.Text.Trim
    End Function

    Sub FillForm_Command_Interface_cmbValue1FillFormCommand_Add(ByVal sValue As String)
        cmbValue1FillFormCommand.Items.Add(sValue)
    End Sub

    Sub FillForm_Command_Interface_cmbValue1FillFormCommand_Fill(ByVal sValue As String)
        cmbValue1FillFormCommand.Text = sValue
    End Sub

    Sub FillForm_Command_Interface_cmbValue1FillFormCommand_FillOption_Number()
        FillForm_Command_Interface_cmbValue1FillFormCommand_Clear()
        For i = 0 To 9
            FillForm_Command_Interface_cmbValue1FillFormCommand_Add(i)
        Next
    End Sub

    Function FillForm_Interface_chkAutoNext_Get() As Boolean
        Return chkAutoNext.CheckState
    End Function

    Sub FillForm_Interface_lblRecordCountFillForm_Fill()
        lblRecordCountFillForm.Text = "Record " & iCurIndexFormInfo + 1 & " of " & dtFormInfo.Rows.Count
    End Sub

    Sub FillForm_Interface_lblUrlFillForm_Fill(ByVal sValue As String)
        lblUrlFillForm.Text = sValue
    End Sub

    ' Every contact list: the schedule's list is one for all categories, and this fills at start,
    ' before a category is current.
    Sub Schedule_Interface_cmbContactListSchedule_FillOption()
        cmbContactListSchedule.Items.Clear()
        sSql = "SELECT sContactListName FROM tblContactList ORDER BY sContactListName"
        Db_Data_Execute("Select", sSql)
        For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
            Schedule_Interface_cmbContactListSchedule_Add(mDb.dtQuery.Rows(i)("sContactListName"))
        Next
    End Sub

    Function Schedule_Interface_cmbContactListSchedule_Get() As String
        Return cmbContactListSchedule.Text.Trim
    End Function

    Sub Schedule_Interface_cmbContactListSchedule_FillSelected()
        cmbContactListSchedule.Text = Contact_List_Helper_GetContactListName(iContactListIdSchedule)
    End Sub

    Sub Schedule_ContactList_Interface_lstResultList_FillOption(ByVal sContactListName As String)
        Dim iContactListId As Long = Contact_List_Helper_GetContactListId(sContactListName)
        lstResultList.Items.Clear()
        sSql = "SELECT sUrl FROM tblContactForm WHERE iContactListId = ? ORDER BY sUrl"
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", iContactListId)
        Db_Data_Execute("Select", sSql)
        cmCategory.Parameters.Clear()
        For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
            lstResultList.Items.Add(mDb.dtQuery.Rows(i)("sUrl"))
        Next
    End Sub

    Sub Schedule_Repeat_Logic_Init()
        Schedule_Stat_Interface_lblCycle_Fill("-")
        Schedule_Stat_Interface_lblCycleStartTime_Fill("-")
    End Sub

    ' The repeat runs only while the schedule is on and has an interval: one interval after a run
    ' ends, it starts the run again.
    Sub Schedule_Repeat_Process_Check()
        If iIntervalSchedule > 0 Then tmrRepeatSchedule.Interval = iIntervalSchedule * 60 * 1000
        tmrRepeatSchedule.Enabled = Schedule_Interface_chkOnSchedule_Get() And iIntervalSchedule > 0
    End Sub

    Private Sub tmrRepeatSchedule_Tick(sender As Object, e As EventArgs) Handles tmrRepeatSchedule.Tick
        Schedule_Submit_Process_Reset()
        If Schedule_Interface_chkOnSchedule_Get() = False Then Exit Sub
        Schedule_Stat_Process_SetStat()
        Schedule_Submit_Process_Start()
    End Sub

    Sub Schedule_Stat_Logic_Init()
        sCurIndexSchedule = "-"
        Schedule_Stat_Interface_lblIndexSchedule_Fill()
        iTotalSubmitAllTime = mDb.Db_GetDataLong(0, "SELECT iValue FROM tblValue WHERE sCategory = 'Schedule' AND sGroup = 'AllTimeStat' AND sDesc = 'TotalSubmit'", "iValue")
        sStartTimeSubmitAllTime = mDb.Db_GetDataString(0, "SELECT sValue FROM tblValue WHERE sCategory = 'Schedule' AND sGroup = 'AllTimeStat' AND sDesc = 'TotalSubmit'", "sValue")
        Schedule_Stat_Interface_lblTotalScheduleAllTime_Fill()
        Schedule_Stat_Interface_lblStartScheduleAllTime_Fill()
    End Sub

    ' Each page gets 30 s to confirm before the run moves on.
    Sub Schedule_Submit_PageTimeLimit_Process_Init()
        tmrPageTimeLimitSchedule.Interval = 30 * 1000
        tmrPageTimeLimitSchedule.Enabled = False
    End Sub

    Sub Schedule_Submit_PageTimeLimit_Process_Stop()
        tmrPageTimeLimitSchedule.Enabled = False
    End Sub

    ' A page that never confirms moves the run on to the next form.
    Private Sub tmrPageTimeLimitSchedule_Tick(sender As Object, e As EventArgs) Handles tmrPageTimeLimitSchedule.Tick
        Schedule_Submit_Process_Next()
    End Sub

    Sub Schedule_List_Process_Init()
        cmbCommandScheduleList.Items.Clear()
        cmbCommandScheduleList.Items.Add("Refresh")
        cmbCommandScheduleList.Text = "Refresh"
        Schedule_List_Process_Fill()
    End Sub

    Sub Schedule_List_Process_Fill()
        ' Unbound while refilled: Mono's grid does not follow a bound table refilled in place.
        dgListSchedule.DataSource = Nothing
        sSql = "SELECT sUrl, sTestStatus, sUsedStatus, oStartDate FROM tblContactForm WHERE iContactListId = ? ORDER BY sUrl"
        cmDb.Parameters.Clear()
        cmDb.Parameters.AddWithValue("?", iContactListIdSchedule)
        mDb.Db_Data_Execute2("Select", sSql, rsListSchedule)
        cmDb.Parameters.Clear()
        dgListSchedule.DataSource = rsListSchedule
        lblRecordCountScheduleList.Text = rsListSchedule.Rows.Count & " Record(s)"
    End Sub

    Function Schedule_List_Interface_cmbCommandScheduleList_Get() As String
        Return cmbCommandScheduleList.Text.Trim
    End Function

    Private Sub btnGoScheduleList_Click(sender As Object, e As EventArgs) Handles btnGoScheduleList.Click
        If Schedule_List_Interface_cmbCommandScheduleList_Get() = "Refresh" Then
            Schedule_List_Process_Fill()
        End If
    End Sub

    Sub Schedule_Stat_Logic_Reset()
        iCycleSchedule = 0
        iTotalSubmitSchedule = 0
        Schedule_Stat_Interface_lblStartSchedule_Fill("-")
        Schedule_Stat_Interface_lblTotalSchedule_Fill("-")
        Schedule_Stat_Interface_lblLastSubmitSchedule_Fill("-")
        sCurrentUrlSubmit = "-"
        Schedule_Stat_Interface_lblCurrentUrlSchedule_Fill()
        Schedule_Stat_Logic_Init()
        Schedule_Repeat_Logic_Init()
    End Sub

    ' The all-time statistics start again from now; the start time is kept beside the total.
    Sub Schedule_Stat_Logic_ResetAllTime()
        iTotalSubmitAllTime = 0
        Schedule_Stat_Process_UpdateTotalSubmitAllTime()
        sStartTimeSubmitAllTime = Now.ToString
        sSql = "UPDATE tblValue SET sValue = ? WHERE sCategory = 'Schedule' AND sGroup = 'AllTimeStat' AND sDesc = 'TotalSubmit'"
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", sStartTimeSubmitAllTime)
        Db_Data_Execute("Update", sSql)
        cmCategory.Parameters.Clear()
        Schedule_Stat_Interface_lblTotalScheduleAllTime_Fill()
        Schedule_Stat_Interface_lblStartScheduleAllTime_Fill()
    End Sub

    ' Each start is one cycle; the first start after a reset starts the statistics.
    Sub Schedule_Stat_Process_SetStat()
        If iCycleSchedule = 0 Then Schedule_Stat_Interface_lblStartSchedule_Fill(Now.ToString)
        iCycleSchedule += 1
        Schedule_Stat_Interface_lblCycle_Fill(iCycleSchedule)
        Schedule_Stat_Interface_lblCycleStartTime_Fill(Now.ToString)
        Schedule_Stat_Interface_lblTotalSchedule_Fill(iTotalSubmitSchedule)
    End Sub

    Sub Schedule_Stat_Process_CountSubmit()
        iTotalSubmitSchedule += 1
        iTotalSubmitAllTime += 1
        Schedule_Stat_Process_UpdateTotalSubmitAllTime()
        Schedule_Stat_Interface_lblTotalSchedule_Fill(iTotalSubmitSchedule)
        Schedule_Stat_Interface_lblTotalScheduleAllTime_Fill()
        Schedule_Stat_Interface_lblLastSubmitSchedule_Fill(Now.ToString)
    End Sub

    ' Stops the run: no page is waited for, and the repeat waits for the next run's end.
    Sub Schedule_Submit_Process_Reset()
        sPhaseSchedule = ""
        iCurIndexSchedule = -1
        Schedule_Submit_PageTimeLimit_Process_Stop()
        tmrRepeatSchedule.Enabled = False
    End Sub

    ' Loads the forms of the scheduled list whose test status is the one set ("All" takes every
    ' form), and goes to the first.
    Sub Schedule_Submit_Process_Start()
        sSql = "SELECT * FROM tblContactForm WHERE iContactListId = ? AND (? = 'All' OR sTestStatus = ?) ORDER BY iContactFormId"
        cmDb.Parameters.Clear()
        cmDb.Parameters.AddWithValue("?", iContactListIdSchedule)
        cmDb.Parameters.AddWithValue("?", sTestStatusSchedule)
        cmDb.Parameters.AddWithValue("?", sTestStatusSchedule)
        mDb.Db_Data_Execute2("Select", sSql, dtFormSchedule)
        cmDb.Parameters.Clear()
        iTotalRecordSchedule = dtFormSchedule.Rows.Count
        Schedule_Submit_Process_Next()
    End Sub

    ' Navigates to the next form in phase "FillForm"; after the last one the run is over and the
    ' repeat, when on, is due one interval later.
    Sub Schedule_Submit_Process_Next()
        Schedule_Submit_PageTimeLimit_Process_Stop()
        iCurIndexSchedule += 1
        If iCurIndexSchedule < iTotalRecordSchedule Then
            sCurIndexSchedule = ""
            Schedule_Stat_Interface_lblIndexSchedule_Fill()
            sCurrentUrlSubmit = dtFormSchedule.Rows(iCurIndexSchedule)("sUrl")
            Schedule_Stat_Interface_lblCurrentUrlSchedule_Fill()
            sPhaseSchedule = "FillForm"
            wbSchedule.Navigate(sCurrentUrlSubmit)
        Else
            sPhaseSchedule = ""
            Schedule_Repeat_Process_Check()
            If tmrRepeatSchedule.Enabled Then Schedule_Stat_Interface_lblCycleStartTime_Fill(Now.AddMinutes(iIntervalSchedule).ToString)
        End If
    End Sub

    Sub Schedule_Submit_Process_FillForm()
        sSql = "SELECT * FROM tblContactFormField WHERE iContactFormId = ?"
        cmDb.Parameters.Clear()
        cmDb.Parameters.AddWithValue("?", dtFormSchedule.Rows(iCurIndexSchedule)("iContactFormId"))
        mDb.Db_Data_Execute2("Select", sSql, dtFormFieldSchedule)
        cmDb.Parameters.Clear()
        FillForm_Process_FillForm(wbSchedule, dtFormFieldSchedule)
    End Sub

    Function Schedule_Submit_Process_SubmitForm() As Boolean
        If App_Account_Logic_Check() = False Then
            MsgBox("You Have Reached Your Account Limit")
            Return False
        End If
        Return FillForm_Process_SubmitForm(wbSchedule, dtFormSchedule.Rows(iCurIndexSchedule)("sSubmitFormType"), dtFormSchedule.Rows(iCurIndexSchedule)("sSubmitValue"))
    End Function

    ' The confirming page records the submission for the form and in the statistics, and the run
    ' goes on.
    Sub Schedule_Submit_Process_HandleDocumentCompleted_AtConfirmPhase()
        sSql = "UPDATE tblContactForm SET sUsedStatus = 'Success', oStartDate = Now() WHERE iContactFormId = ?"
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", dtFormSchedule.Rows(iCurIndexSchedule)("iContactFormId"))
        Db_Data_Execute("Update", sSql)
        cmCategory.Parameters.Clear()
        Schedule_Stat_Process_CountSubmit()
        Schedule_Submit_Process_Next()
    End Sub

    Sub Schedule_Submit_PageTimeLimit_Process_Start()
        tmrPageTimeLimitSchedule.Enabled = True
    End Sub

    ' The picked field is stored for the current form through the form info's field add, which
    ' updates a field name already mapped and refreshes the field list.
    Sub FillForm_ContextMenu_Logic_Add()
        FormInfo_Interface_cmbFieldNameFormInfo_Fill(FillForm_ContextMenu_Helper_GetFieldName())
        FormInfo_Interface_cmbFieldValueFormInfo_Fill(sFieldValueContextMenu)
        Contact_FormInfo_Fields_Edit_Logic_Add()
    End Sub

    Function FillForm_ContextMenu_Helper_GetFieldName() As String
        If sModeContextMenu = "By Id" Then
            Return wbFillForm.Document.ActiveElement.Id
        End If
        Return wbFillForm.Document.ActiveElement.Name
    End Function

    Sub FillForm_Logic_GoToContactListTab()
        tabApp.SelectTab("tabContactList")
        tabContact.SelectTab("tabList")
    End Sub

    Sub FillForm_Logic_GoToFormTab()
        tabApp.SelectTab("tabContactList")
        tabContact.SelectTab("tabFormInfo")
    End Sub

    Sub FillForm_Logic_OpenUrlInBrowser()
        FillForm_Process_OpenUrlInBrowser()
    End Sub

    Private Sub btnMoveNextFillForm_Click(sender As System.Object, e As System.EventArgs) Handles btnMoveNextFillForm.Click
        Contact_FormInfo_Logic_MoveNext()
    End Sub

    Private Sub btnMovePreviousFillForm_Click(sender As System.Object, e As System.EventArgs) Handles btnMovePreviousFillForm.Click
        Contact_FormInfo_Logic_MovePrevious()
    End Sub

    Private Sub AddCityToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddCityToolStripMenuItem.Click
        sModeContextMenu = "By Name"
        sFieldValueContextMenu = "[city]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddMessageToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddMessageToolStripMenuItem.Click
        sModeContextMenu = "By Name"
        sFieldValueContextMenu = "[message]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub HToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HToolStripMenuItem.Click
        sModeContextMenu = "By Name"
        sFieldValueContextMenu = "H"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddNameByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddNameByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[name]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddLastNameByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddLastNameByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[last_name]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddCompanyByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddCompanyByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[company]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddPhoneByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddPhoneByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[phone]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddEmailByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddEmailByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[email]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddAddressByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddAddressByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[address]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddCityByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddCityByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[city]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddZipByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddZipByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[zip]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddStateByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddStateByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[state]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddCountryByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddCountryByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[country]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddSubjectByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddSubjectByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[subject]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddUrlByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddUrlByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[url]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddMessageByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddMessageByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[message]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    ' Radio buttons and buttons are clicked rather than given a value.
    Private Sub AddRadioByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddRadioByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[click]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddButtonByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddButtonByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "[click]"
        FillForm_ContextMenu_Logic_Add()
    End Sub

    Private Sub AddNoByIdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddNoByIdToolStripMenuItem.Click
        sModeContextMenu = "By Id"
        sFieldValueContextMenu = "No"
        FillForm_ContextMenu_Logic_Add()
    End Sub

End Class
