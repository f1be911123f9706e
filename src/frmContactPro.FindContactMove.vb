' Copies staging rows found by the contact search, from the tblFindContact table or from the
' checked rows of the dgFindContact grid, into contact lists, keyword lists or the output panel,
' and holds the small handlers for the compact view, the research timer and the form info pager.
' Each move has two steps: a Set method first resolves the list named in
' cmbValue1FindContactCommand to a target list id, creating the list when needed, and only then do
' the Move methods insert rows using that id together with iCurCategoryId. A row counts as chosen
' when its bSelected cell is True. Every text value put into SQL passes through Helper_Sql_Text so
' that embedded quotes stay inside the literal. The FormInfo pager keeps iCurIndexFormInfo inside
' the rows of dtFormInfo by wrapping at both ends.
Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Written into the iKeywordId column of each contact that
    ''' FindContact_AddSelected_Process_Start inserts; no method in this class assigns it.
    ''' </summary>
    Dim lCurKeywordsId As Long

    ''' <summary>
    ''' Rebuilt by FindContact_AddSelected_Process_Clean from zero each time, holding the cleaned
    ''' URLs of checked rows that are not yet found, packed with no gaps from index 0.
    ''' </summary>
    Dim asSelected() As String
    ''' <summary>
    ''' Holds either "On" or "Off" and is flipped by FindContact_Resize_Process_ViewMode; any other
    ''' value, including the unset default before FindContact_Resize_Process_Init runs, makes a
    ''' toggle do nothing.
    ''' </summary>
    Dim sModeResize As String
    ''' <summary>
    ''' Set by FindContact_Command_MoveToKeyword_List_Process_Set and read by both keyword move
    ''' methods, so it must be set before either one runs.
    ''' </summary>
    Dim iTargetKeywordListId As Long

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Command_Process_MoveAll
    ' Description : This Procedure Will Move All FindContact Entry To Contact
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Command_Process_MoveAll()
        Dim i As Integer
        Dim dtFindContact As New DataTable
        Dim dtFindContactForm As DataTable
        Dim dtFindContactFormField As DataTable

        dtFindContactForm = New DataTable()
        dtFindContactFormField = New DataTable

        Dim iTempContactFormId As Long
        Dim sFieldValue As String

        Dim sSql As String
        Dim lCount As Long

        ' Reads the whole staging table rather than the grid, so rows that are filtered out of
        ' view or left unchecked are moved as well.
        sSql = "SELECT * FROM tblFindContact"
        Call mDb.Db_Data_Execute2("Select", sSql, dtFindContact)

        For i = 0 To dtFindContact.Rows.Count - 1
            ' Rows whose URL the helper reports as already available are skipped completely,
            ' together with their forms and fields, which stops duplicates from being added on
            ' repeated runs.
            If Contact_List_Helper_IsUrlAvailable(dtFindContact.Rows(i)("sUrl")) = False Then
                ' Counts only contact rows that are inserted; the forms and fields copied for a
                ' contact are not added to this count.
                lCount = lCount + 1
                ' iTargetContactListId must already hold a valid id from
                ' FindContact_Command_Process_Set, or the new contact is attached to whatever list
                ' id was left there by the last run.
                sSql = "INSERT INTO tblContact(iCategoryId,iContactListId,sUrl,sKeyword,sSearchEngine,iPage) VALUES(" & iCurCategoryId & "," & iTargetContactListId & ",'" & Helper_Sql_Text(dtFindContact.Rows(i)("sUrl")) & "','" & Helper_Sql_Text(dtFindContact.Rows(i)("sKeyword")) & "','" & Helper_Sql_Text(dtFindContact.Rows(i)("sSearchEngine")) & "'," & dtFindContact.Rows(i)("iPage") & ")"
                Call Db_Data_Execute("Insert", sSql)

                'Insert To tblContactForm And tblContactFormField
                sSql = "SELECT * FROM tblFindContactForm WHERE iFindContactId = " & dtFindContact.Rows(i)("iFindContactId")
                ' One DataTable object is reused for the forms of every contact, and the inner
                ' loop reads its row count again after each query.
                Call mDb.Db_Data_Execute2("Select", sSql, dtFindContactForm)
                For ii = 0 To dtFindContactForm.Rows.Count - 1

                    ' Every copied form starts with sTestStatus 'New' whatever its status was in
                    ' staging, so it has to be tested again in the contact list.
                    sSql = "INSERT INTO tblContactForm(iContactListId, sUrl, sFillFormType,sFormName, sSubmitFormType, sSubmitValue,sTestStatus ) VALUES(" & iTargetContactListId & ",'" & Helper_Sql_Text(dtFindContactForm.Rows(ii)("sUrl")) & "','" & Helper_Sql_Text(dtFindContactForm.Rows(ii)("sFillFormType")) & "','" & Helper_Sql_Text(dtFindContactForm.Rows(ii)("sFormName")) & "','" & Helper_Sql_Text(dtFindContactForm.Rows(ii)("sSubmitFormType")) & "','" & Helper_Sql_Text(dtFindContactForm.Rows(ii)("sSubmitValue")) & "','New')"
                    Call Db_Data_Execute("Insert", sSql)
                    ' The new form id is read straight after its insert and before any field
                    ' insert, so each field row below points at the form just created; moving this
                    ' call below the field loop would link the fields to the wrong form.
                    iTempContactFormId = Contact_FormInfo_Helper_GetNewContactFormId()

                    sSql = "SELECT * FROM tblFindContactFormField WHERE iFindContactFormId = " & dtFindContactForm.Rows(ii)("iFindContactFormId")
                    Call mDb.Db_Data_Execute2("Select", sSql, dtFindContactFormField)
                    ' Copies every field of the current staging form, pairing each with
                    ' iTempContactFormId rather than with the staging form id.
                    For iii = 0 To dtFindContactFormField.Rows.Count - 1
                        ' A field whose value is NULL is stored as an empty string.
                        sFieldValue = ""
                        If IsDBNull(dtFindContactFormField.Rows(iii)("sFieldValue")) = False Then
                            sFieldValue = dtFindContactFormField.Rows(iii)("sFieldValue")
                        End If
                        sSql = "INSERT INTO tblContactFormField(iContactFormId,sFieldName,sFieldValue) VALUES(" & iTempContactFormId & ",'" & Helper_Sql_Text(dtFindContactFormField.Rows(iii)("sFieldName")) & "','" & Helper_Sql_Text(sFieldValue) & "')"
                        Call Db_Data_Execute("Insert", sSql)

                    Next

                Next
            End If
        Next

        ' The message reports only new contacts: with 5 staging rows of which 2 URLs already
        ' exist, it shows "3 New Record(s) Added".
        Call MsgBox(lCount & " New Record(s) Added")

    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Command_Process_MoveSelected
    ' Description : This Procedure Will Move All Selected FindContact Entry To Contact
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Command_Process_MoveSelected()
        ' Unlike MoveAll, reads the checked grid rows, checks duplicates with a different helper,
        ' copies only the contact row without its forms or fields, and shows no count when it
        ' finishes.
        Dim i As Integer

        For i = 0 To dgFindContact.Rows.Count - 1
            If dgFindContact.Rows(i).Cells("bSelected").Value = True Then
                If Contact_Contact_Helper_IsUrlAvailable2(dgFindContact.Rows(i).Cells("sUrl").Value) = False Then
                    ' Values come from grid cells instead of a DataTable, and iPage is joined into
                    ' the SQL without quotes, so the cell must hold a number.
                    sSql = "INSERT INTO tblContact(iCategoryId,iContactListId,sUrl,sKeyword,sSearchEngine,iPage) VALUES(" & iCurCategoryId & "," & iTargetContactListId & ",'" & Helper_Sql_Text(dgFindContact.Rows(i).Cells("sUrl").Value) & "','" & Helper_Sql_Text(dgFindContact.Rows(i).Cells("sKeyword").Value) & "','" & Helper_Sql_Text(dgFindContact.Rows(i).Cells("sSearchEngine").Value) & "'," & dgFindContact.Rows(i).Cells("iPage").Value & ")"
                    Call Db_Data_Execute("Insert", sSql)
                End If
            End If
        Next

    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Command_Process_Set
    ' Description : This Procedure Will Set Up FindContact
    '               Command Related Records
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Command_Process_Set()
        ' When the helper returns False, a list with that name is created, its returned id is
        ' kept, and the list combo is refilled so it shows the new name; otherwise the id of the
        ' existing list is looked up by name.
        If Contact_List_Helper_IsContactListNameAvailable(FindContact_Command_Interface_cmbValue1FindContactCommand_Get) = False Then
            iTargetContactListId = Contact_List_Helper_CreateNewContactList(FindContact_Command_Interface_cmbValue1FindContactCommand_Get)
            Call Contact_List_Interface_cmbContactListName_FillOption()
        Else
            iTargetContactListId = Contact_List_Helper_GetContactListId(FindContact_Command_Interface_cmbValue1FindContactCommand_Get)
        End If

    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Command_Process_MoveToKeywordList
    ' Description : This Procedure Will Move All(All or Selected)
    '               FindContact Entry To Keyword
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Command_Process_MoveToKeywordList()
        ' Resolves the target keyword list before dispatching, so iTargetKeywordListId is current
        ' for whichever move runs next.
        Call FindContact_Command_MoveToKeyword_List_Process_Set()

        ' Matches the command text exactly; any other text moves nothing, but the keyword combo
        ' and the grid are still refreshed below.
        If FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Move To Keyword List - All" Then
            Call FindContact_Command_Process_MoveToKeywordListAll()
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Move To Keyword List - Selected" Then
            Call FindContact_Command_Process_MoveToKeywordListSelected()
        End If

        ' The combo is refilled here as well as in the Set step, and the grid is reloaded so it
        ' shows the staging table after the move.
        Call Keyword_List_Interface_cmbKeyword_List_FillOption()
        Call FindContact_Process_Fill()
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Command_MoveToKeyword_List_Process_Set
    ' Description : This Procedure Will Set Up 
    '               FindContact - MoveToKeyword List Command- Related Records
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Command_MoveToKeyword_List_Process_Set()
        ' Creates the list only when the helper returns False and ignores the return value of the
        ' create call.
        If Keyword_List_Helper_IsKeywordListNameAvailable(FindContact_Command_Interface_cmbValue1FindContactCommand_Get()) = False Then
            Call Keyword_List_Helper_CreateNewKeywordList(FindContact_Command_Interface_cmbValue1FindContactCommand_Get())
            Call Keyword_List_Interface_cmbKeyword_List_FillOption()
        End If

        ' Looks the id up by name in both cases, so a list created just above is found through its
        ' new record.
        iTargetKeywordListId = Keyword_Keyword_Helper_GetKeywordListId(FindContact_Command_Interface_cmbValue1FindContactCommand_Get())
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Command_Process_MoveToKeywordListAll
    ' Description : This Procedure will move all available
    '               FindContact Records To Keyword List
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Command_Process_MoveToKeywordListAll()
        Dim i As Integer
        sSql = "SELECT * FROM tblFindContact"
        ' This overload keeps its result in mDb.dtQuery, which the loop reads, so no other query
        ' may run through it before the loop ends.
        Call Db_Data_Execute("Select", sSql)

        For i = 0 To mDb.dtQuery.Rows.Count - 1
            ' Writes each staging row's sUrl into the sKeyword column with no duplicate check, so
            ' running it twice adds the same keywords twice.
            sSql = "INSERT INTO tblKeyword(iCategoryId,iKeywordListId,sKeyword) VALUES(" & iCurCategoryId & "," & iTargetKeywordListId & ",'" & Helper_Sql_Text(mDb.dtQuery.Rows(i)("sUrl")) & "')"
            Call Db_Data_Execute("Insert", sSql)
        Next
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Command_Process_MoveToKeywordListSelected
    ' Description : This Procedure will move selected
    '               FindContact Records To Keyword List
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Command_Process_MoveToKeywordListSelected()
        Dim i As Integer

        For i = 0 To dgFindContact.Rows.Count - 1
            If dgFindContact.Rows(i).Cells("bSelected").Value = True Then
                ' Unlike the All variant, this stores the row's sKeyword cell, not its URL, as the
                ' keyword text.
                sSql = "INSERT INTO tblKeyword(iCategoryId,iKeywordListId,sKeyword) VALUES(" & iCurCategoryId & "," & iTargetKeywordListId & ",'" & Helper_Sql_Text(dgFindContact.Rows(i).Cells("sKeyword").Value) & "')"
                Call Db_Data_Execute("Insert", sSql)
            End If
        Next

    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Command_Output_Process_Output
    ' Description : This Procedure Used To Display The Result
    '               Of FindContact Commands -Send Result To -
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Command_Output_Process_Output()
        Dim i As Integer

        'If user select the New Option then we need to clear Output Input panel 
        If FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Send Result To Output - New" Then
            Call OutputInput_Data_Clear()
        End If

        ' Only the sUrl of checked rows is sent; the row's other columns are not.
        For i = 0 To dgFindContact.Rows.Count - 1
            If dgFindContact.Rows(i).Cells("bSelected").Value = True Then
                Call OutputInput_Data_Add(dgFindContact.Rows(i).Cells("sUrl").Value)
            End If
        Next

        ' Shows the gathered entries by passing asOutput to the fill step.
        Call OutputInput_Process_Fill(asOutput)
        tabApp.SelectTab("tabOutputInput") 'Display OutputInput Tab After Displaying the result

    End Sub

    Private Sub btnAddSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The grid is reloaded afterwards because the start step deletes each handled row from
        ' tblFindContact.
        Call FindContact_AddSelected_Process_Start()
        Call FindContact_Process_Fill()
    End Sub

    Private Sub btnBadList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs the same two steps as btnAddSelected_Click, so both buttons have the same effect.
        Call FindContact_AddSelected_Process_Start()
        Call FindContact_Process_Fill()
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_AddSelected_Process_Init
    ' Description : This Procedure Initializes Some Variables Included
    '               In This Command
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Private Sub FindContact_AddSelected_Process_Init()

    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_AddSelected_Process_Start
    ' Description : This Procedure Will Update Selected Entry On FindContact
    '               By Adding It Onto Contact
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_AddSelected_Process_Start()

        Dim i As Integer
        Dim bOK As Boolean
        Dim iAlexa As Long
        Dim sSql As String

        ' Each checked row leaves the staging table whichever branch runs: a new URL is first
        ' added as a contact and then deleted, while a found URL is only reported and deleted.
        For i = 0 To dgFindContact.RowCount - 1
            If dgFindContact.Rows(i).Cells("bSelected").Value = True Then
                If FindContact_Helper_IsFound(dgFindContact.Rows(i).Cells("sUrl").Value) = False Then
                    bOK = True
                    ' Len of Nothing is 0 in Visual Basic, so an empty cell and an unset cell both
                    ' store -1; a cell holding "1200" stores 1200.
                    If Len(dgFindContact.Rows(i).Cells("iAlexa").Value) = 0 Or IsNothing(dgFindContact.Rows(i).Cells("iAlexa").Value) Then
                        iAlexa = -1
                    Else
                        iAlexa = dgFindContact.Rows(i).Cells("iAlexa").Value
                    End If

                    ' The URL is cleaned before insert and the category name in sCategory is
                    ' changed to its id by the helper, so the stored URL can differ from what the
                    ' grid showed.
                    sSql = "INSERT INTO tblContact(iCategoryId,iKeywordId,iUrlCategoryId,sUrl,iAlexa,sSearchEngine) VALUES(" & iCurCategoryId & "," & lCurKeywordsId & "," & UrlCategory_Helper_GetCategoryUrlId(dgFindContact.Rows(i).Cells("sCategory").Value) & ",'" & Helper_Sql_Text(Helper_Url_Clean(dgFindContact.Rows(i).Cells("sUrl").Value)) & "'," & iAlexa & ",'" & Helper_Sql_Text(dgFindContact.Rows(i).Cells("sSearchEngine").Value) & "')"
                    Call Db_Data_Execute("Insert", sSql)

                    ' The delete runs after the insert, so the staging row is removed only once
                    ' its contact has been written.
                    sSql = "DELETE FROM tblFindContact WHERE iFindContactId = " & dgFindContact.Rows(i).Cells("iFindContactId").Value
                    Call Db_Data_Execute("Delete", sSql)
                Else
                    ' The entry number shown is the zero-based grid row index, so the first row is
                    ' reported as Entry 0.
                    Call MsgBox("Entry " & i & " : " & dgFindContact.Rows(i).Cells("sUrl").Value & " Is Found, This Entry Will Be Deleted")
                    sSql = "DELETE FROM tblFindContact WHERE iFindContactId = " & dgFindContact.Rows(i).Cells("iFindContactId").Value
                    Call Db_Data_Execute("Delete", sSql)
                End If
            End If

        Next
    End Sub

    Public Sub FindContact_AddSelected_Process_Clean()
        Dim i As Integer
        Dim iCount As Long

        ' Erase sets the array back to Nothing, so entries from an earlier run never remain; when
        ' no row qualifies it stays Nothing.
        Erase asSelected

        For i = 0 To dgFindContact.RowCount - 1
            If dgFindContact.Rows(i).Cells("bSelected").Value = True And FindContact_Helper_IsFound(dgFindContact.Rows(i).Cells("sUrl").Value) = False Then
                ' ReDim Preserve grows the array by one slot each time and keeps earlier entries:
                ' three qualifying rows fill indices 0, 1 and 2, leaving iCount at 3.
                ReDim Preserve asSelected(iCount)
                asSelected(iCount) = Helper_Url_Clean(dgFindContact.Rows(i).Cells("sUrl").Value)
                iCount = iCount + 1
            End If
        Next

    End Sub

    Public Function FindContact_AddSelected_Helper_IsValid(ByVal lRow As Long) As Boolean
        Dim bValid As Boolean

        bValid = True

        ' Checks the URL first and then the category; the first empty value shows a message and
        ' returns False. Both cells must hold a value, since ToString is called on it.
        If dgFindContact.Rows(lRow).Cells("sUrl").Value.ToString.Length = 0 Then
            Call MsgBox("Url At Row " & lRow & " : " & dgFindContact.Rows(lRow).Cells("sUrl").Value.ToString() & " Is Empty")
            Return False
        End If

        If dgFindContact.Rows(lRow).Cells("sCategory").Value.ToString.Length = 0 Then
            Call MsgBox("Category At Row " & lRow & " : " & dgFindContact.Rows(lRow).Cells("sUrl").Value.ToString() & " Is Empty")
            Return False
        End If


        Return bValid
    End Function

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Resize_Process_Init
    ' Description : This Procedure Will Initialize Variable For
    '               FindContact_Resize
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Resize_Process_Init()
        ' Starting in "On" means the first toggle switches to the compact view.
        sModeResize = "On"
    End Sub

    Private Sub btnResizeGetUrls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResizeGetUrls.Click
        ' Both resize buttons call the same toggle, so either one switches between the two views.
        Call FindContact_Resize_Process_ViewMode()
    End Sub

    Private Sub btnResize_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResize.Click
        Call FindContact_Resize_Process_ViewMode()
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContact_Resize_Process_ViewMode
    ' Description : This Procedure Will Resize FindContact View Into Two Modes-
    '               On Or Off
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContact_Resize_Process_ViewMode()

        ' The Off branch undoes each size and position change of the On branch by the same amount
        ' (300 for height, 100 for the tab top), so repeated toggles bring the form back to its
        ' starting size.
        If sModeResize = "On" Then
            sModeResize = "Off"

            'View Off
            Me.Height = Me.Height - 300
            Me.TopMost = True
            ' Centres the form across the primary working area and puts its bottom edge on the
            ' area's bottom: with width 1920 and form width 1000, x is 460; with bottom 1040 and
            ' height 500, y is 540.
            Me.Location = New Point((System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2, System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Bottom - Me.Height)

            'tabControl Size Small
            Me.tabApp.Top = tabApp.Top - 100

            'Panel 1
            Me.btnGoCountryEdit.Visible = False
            Me.cmbCountryEdit.Visible = False
            Me.btnGoCategoryEdit.Visible = False
            Me.cmbCategoryEdit.Visible = False
            Me.btnBookmark.Visible = False
            Me.lblCountry.Visible = False
            Me.cmbCountry.Visible = False
            Me.wbAd.Visible = False

            ' Hides the command row (list name, command and Go button), so no move command can be
            ' started while the view is compact.
            Me.lblOthersResearch.Visible = False
            Me.cmbValue1FindContactCommand.Visible = False
            Me.cmbCommandFindContactCommand.Visible = False
            Me.btnGoFindContactCommand.Visible = False


            ' Hides the search controls and their notes; some of these are set again below, which
            ' leaves the same result.
            Me.lblResearch.Visible = False
            Me.btnGoFindContact.Visible = False
            Me.cmbCommandFindContact.Visible = False
            Me.cmbValue4FindContact.Visible = False
            Me.cmbValue3FindContact.Visible = False
            Me.cmbValue2FindContact.Visible = False
            Me.cmbValue1FindContact.Visible = False

            Me.lblResearch.Visible = False
            Me.btnGoFindContactCommand.Visible = False
            Me.cmbCommandFindContactCommand.Visible = False
            Me.lblOthersResearch.Visible = False
            Me.lblInstruction1FindContact.Visible = False
            Me.lblNote2GetFindContact.Visible = False
            Me.lblNote3GetFindContact.Visible = False
            Me.lblNote4GetFindContact.Visible = False
        ElseIf sModeResize = "Off" Then
            sModeResize = "On"
            'View On
            Me.Height = Me.Height + 300
            ' Clears the always on top setting that the compact view switched on.
            Me.TopMost = False
            Me.Location = New Point((System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2, System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Bottom - Me.Height)

            'tabControl Size Big
            Me.tabApp.Top = tabApp.Top + 100

            'Panel 1
            Me.btnGoCountryEdit.Visible = True
            Me.cmbCountryEdit.Visible = True
            Me.btnGoCategoryEdit.Visible = True
            Me.cmbCategoryEdit.Visible = True
            Me.btnBookmark.Visible = True
            Me.lblCountry.Visible = True
            Me.cmbCountry.Visible = True
            Me.wbAd.Visible = True

            Me.lblOthersResearch.Visible = True
            Me.cmbValue1FindContactCommand.Visible = True
            Me.cmbCommandFindContactCommand.Visible = True
            Me.btnGoFindContactCommand.Visible = True


            ' Brings back every search control and note hidden by the compact branch, so both
            ' views show the same set of controls.
            Me.lblResearch.Visible = True
            Me.btnGoFindContact.Visible = True
            Me.cmbCommandFindContact.Visible = True
            Me.cmbValue4FindContact.Visible = True
            Me.cmbValue3FindContact.Visible = True
            Me.cmbValue2FindContact.Visible = True
            Me.cmbValue1FindContact.Visible = True

            Me.lblResearch.Visible = True
            Me.btnGoFindContactCommand.Visible = True
            Me.cmbCommandFindContactCommand.Visible = True
            Me.lblOthersResearch.Visible = True
            Me.lblInstruction1FindContact.Visible = True
            Me.lblNote2GetFindContact.Visible = True
            Me.lblNote3GetFindContact.Visible = True
            Me.lblNote4GetFindContact.Visible = True
        End If

    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : FindContactTimer_Process_Init
    ' Description : This Procedure Will Initialize Timer Interval For
    '               FindContact Research
    ' Return : Nothing
    ' Date : 02/03/2012
    '-----------------------------------------------------------------
    Public Sub FindContactTimer_Process_Init()
        ' Interval is in milliseconds, so the timer fires 30 seconds after it is enabled.
        Me.tmrResearch.Interval = 30000
    End Sub

    Private Sub tmrResearch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Turns the timer off before the handler runs, so each enable gives one tick and the
        ' handler is not started again while it is still working.
        tmrResearch.Enabled = False
        Call FindContact_GetSER_Logic_HandleDocumentCompleted()


    End Sub

    Public Sub Contact_List_Process_SetUp()
    End Sub

    ''' <summary>
    ''' Moves the form info pager forward one record, wrapping round at the end.
    ''' </summary>
    Private Sub btnMoveNextFormInfo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveNextFormInfo.Click
        Call Contact_FormInfo_Logic_MoveNext()
    End Sub

    Private Sub btnMovePreviousFormInfo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovePreviousFormInfo.Click
        Call Contact_FormInfo_Logic_MovePrevious()
    End Sub

    Private Sub btnGoFormInfo_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoFormInfo.Click
        ' Matches the command text exactly; an empty command shows a prompt, and any text not
        ' listed here does nothing.
        If Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Get() = "" Then
            Call MsgBox("Empty Command, Please Select A Command")
        ElseIf Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Get() = "Add" Then
            Call Contact_FormInfo_Edit_Logic_Add()
        ElseIf Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Get() = "Update" Then
            Call Contact_FormInfo_Edit_Logic_Update()
        ElseIf Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Get() = "Delete" Then
            Call Contact_FormInfo_Edit_Logic_Delete()
        ElseIf Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Get() = "Clear" Then
            Call Contact_FormInfo_Edit_Logic_Clear()
        ElseIf Contact_FormInfo_Edit_Interface_cmbCommandEditFormInfo_Get() = "Refresh" Then
            Call Contact_FormInfo_Edit_Logic_Refresh()
        End If
    End Sub

    Private Sub btnUpdateStatusFormInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateStatusFormInfo.Click
        ' Saves the new test status and then reloads the form info data, so the changed status
        ' shows at once.
        Call Contact_FormInfo_Edit_Logic_UpdateTestStatus()
    End Sub


    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : Contact_FormInfo_Logic_MoveNext
    ' Description : This Procedure Moves To The Next FormInfo Record
    '               And Fills It
    ' Return : Nothing
    ' Date : 09/03/2012
    '-----------------------------------------------------------------
    Public Sub Contact_FormInfo_Logic_MoveNext()
        ' Changes the index first and fills afterwards, so the record shown is the new current
        ' one.
        Call Contact_FormInfo_Process_MoveNext()
        Call Contact_FormInfo_Process_Fill()
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : Contact_FormInfo_Logic_MovePrevious
    ' Description : This Procedure Moves To The Previous FormInfo Record
    '               And Fills It
    ' Return : Nothing
    ' Date : 09/03/2012
    '-----------------------------------------------------------------
    Public Sub Contact_FormInfo_Logic_MovePrevious()
        ' Same order as MoveNext: move the index, then fill.
        Call Contact_FormInfo_Process_MovePrevious()
        Call Contact_FormInfo_Process_Fill()
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : Contact_FormInfo_Logic_Fill
    ' Description : This Procedure Will Start The Filling Process
    '               Of FormInfo
    ' Return : Nothing
    ' Date : 09/03/2012
    '-----------------------------------------------------------------
    Public Sub Contact_FormInfo_Logic_Fill()
        ' Opens the data again before filling, so changes written to the database since the last
        ' open are shown.
        Call Contact_FormInfo_Data_Open()
        Call Contact_FormInfo_Process_Fill()
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : Contact_FormInfo_Edit_Logic_UpdateTestStatus
    ' Description : This Procedure Will Logic Of Updating 
    '               tblContactForm.sTestStatus
    ' Return : Nothing
    ' Date : 16/03/2012
    '-----------------------------------------------------------------
    Public Sub Contact_FormInfo_Edit_Logic_UpdateTestStatus()
        ' The reload runs after the update so the stored value is what the user sees.
        Call Contact_FormInfo_Edit_Process_UpdateTestStatus()
        Call Contact_FormInfo_Logic_Fill()
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : Contact_FormInfo_Process_MoveNext
    ' Description : This Procedure Will Move Next The FormInfo Records
    ' Return : Nothing
    ' Date : 16/03/2012
    '-----------------------------------------------------------------
    Public Sub Contact_FormInfo_Process_MoveNext()
        ' Wraps from the last row to the first: with 3 rows, index 2 becomes 0. With no rows the
        ' test fails and the index is set to 0.
        If iCurIndexFormInfo < dtFormInfo.Rows.Count - 1 Then
            iCurIndexFormInfo = iCurIndexFormInfo + 1
        Else
            iCurIndexFormInfo = 0
        End If
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : Contact_FormInfo_Process_MovePrevious
    ' Description : This Procedure Will Move Previous The FormInfo Records
    ' Return : Nothing
    ' Date : 16/03/2012
    '-----------------------------------------------------------------
    Public Sub Contact_FormInfo_Process_MovePrevious()
        ' Wraps from the first row to the last: with 3 rows, index 0 becomes 2. With no rows the
        ' index becomes -1.
        If iCurIndexFormInfo = 0 Then
            iCurIndexFormInfo = dtFormInfo.Rows.Count - 1
        Else
            iCurIndexFormInfo = iCurIndexFormInfo - 1
        End If
    End Sub

    '-----------------------------------------------------------------
    ' Project : ContactPro
    ' Procedure : Contact_FormInfo_Process_Init
    ' Description : This Procedure Represents All Procedures
    '               That Need For Initialize For The Contact_FormInfo
    '               Interface
    ' Return : Nothing
    ' Date : 16/03/2012
    '-----------------------------------------------------------------
    Public Sub Contact_FormInfo_Process_Init()
        ' Order matters: state is reset and set before the data is opened, and the data is opened
        ' before the first fill; the field setup, combo options and edit setup come after it.
        Call Contact_FormInfo_Process_Reset()
        Call Contact_FormInfo_Process_Set()
        Call Contact_FormInfo_Data_Open()
        Call Contact_FormInfo_Process_Fill()

        Call Contact_FormInfo_Fields_Process_Init()

        Call Contact_FormInfo_Interface_cmbStatusFormInfo_FillOption()
        Call Contact_FormInfo_Interface_cmbSubmitTypeFormInfo_FillOption()
        Call Contact_FormInfo_Interface_cmbSubmitValue_FillOption()

        Call Contact_FormInfo_Edit_Process_Init()

    End Sub

    'Returns The Value As Text For A Quoted SQL Literal
    Private Function Helper_Sql_Text(ByVal oValue As Object) As String
        ' Convert.ToString returns an empty string for Nothing and for DBNull, so null database
        ' values go into SQL as ''; the text it's becomes it''s.
        Return Convert.ToString(oValue).Replace("'", "''")
    End Function

End Class
