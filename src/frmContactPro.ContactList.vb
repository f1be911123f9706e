' Manages contact lists and the contacts in them on the contact form, plus a few keyword-grid
' commands that copy, move or select keywords. Button handlers read the text of a command combo
' and dispatch to Logic routines, which call Process or Edit_Process routines that build SQL, run
' it through Db_Data_Execute, and then refill the grid and combos. Select results are read back
' from mDb.dtQuery, and list names are looked up within the shared iCurCategoryId.
' iCurContactListId holds the list that the contact commands act on, and iCurRowUrl remembers the
' grid row so it can be selected again after each refill. Contact_List_Process_Init has to run
' first, because it loads the command options and the status strings and starts the contact and
' form-info parts.
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data

Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    'Database Declaration
    Private iCurContactListId As Long

    ''' <summary>
    ''' Test status strings, filled by Contact_List_Process_Init with "New", "Success" and four
    ''' "Error - ..." entries.
    ''' </summary>
    Private asTestStatus() As String

    '************** Mode Url *************
    Private iCurModeUrl As Integer '1:Start 2:Add 3:Save

    ''' <summary>
    ''' Grid row index of the last clicked contact, used to select and scroll back to the same
    ''' position after the grid is refilled.
    ''' </summary>
    Private iCurRowUrl As Long

    ''' <summary>
    ''' The parameters and locals named sUrl in this file hide this field inside their own routines.
    ''' </summary>
    Private sUrl As String

    ''' <summary>
    ''' Position in the form-info data, reset to 0 each time a list is filled.
    ''' </summary>
    Private iCurIndexFormInfo As Long


    ''' <summary>
    ''' Copies every checked keyword row into the target keyword list; only the "Move Result -
    ''' Selected" command also deletes the source row, so any other command leaves a copy in both
    ''' lists.
    ''' </summary>
    Public Sub Keyword_Command_MoveResult_Process_Start()
        Dim iLength, iVolume As Long
        For i As Integer = 0 To dgKeyword.Rows.Count - 1
            If dgKeyword.Rows(i).Cells("bSelected").Value = True Then
                ' A DBNull length or volume is written as 0, so the numeric columns never receive
                ' an empty value in the INSERT text.
                If Not IsDBNull(dgKeyword.Rows(i).Cells("iLength").Value) Then
                    iLength = dgKeyword.Rows(i).Cells("iLength").Value
                Else
                    iLength = 0
                End If
                If Not IsDBNull(dgKeyword.Rows(i).Cells("iVolume").Value) Then
                    iVolume = dgKeyword.Rows(i).Cells("iVolume").Value
                Else
                    iVolume = 0
                End If

                ' Single quotes are doubled so that text literals stay closed, e.g. the keyword
                ' O'Neil is sent as 'O''Neil'.
                sSql = "INSERT INTO tblKeyword(iCategoryId,iKeywordListId,sKeyword,sUsedStatus,iLength,iVolume) " & _
                        "VALUES(" & iCurCategoryId & "," & iTargetKeywordListIdKeywordOthersMove & ",'" & _
                             Replace(Convert.ToString(dgKeyword.Rows(i).Cells("sKeyword").Value), "'", "''") & "','" & Replace(Convert.ToString(dgKeyword.Rows(i).Cells("sUsedStatus").Value), "'", "''") & "'," & _
                             iLength & "," & _
                             iVolume & _
                        ")"
                Db_Data_Execute("Insert", sSql)

                ' Deleting by iKeywordId only after the insert means a row is removed only once
                ' its copy has been written.
                If Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Move Result - Selected" Then
                    sSql = "DELETE * FROM tblKeyword WHERE iKeywordId = " & dgKeyword.Rows(i).Cells("iKeywordId").Value
                    Db_Data_Execute("Delete", sSql)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Starts out True and returns False, after showing a message, when the chosen target name
    ''' already exists as a keyword list in the current category.
    ''' </summary>
    Public Function Keyword_Command_MoveResult_Helper_IsValid() As Boolean
        Keyword_Command_MoveResult_Helper_IsValid = True

        sSql = "SELECT sKeywordListName FROM tblKeywordList WHERE iCategoryId = " & iCurCategoryId & " AND sKeywordListName = '" & Replace(Keyword_Command_Interface_cmbValue1KeywordCommand_Get(), "'", "''") & "'"
        Db_Data_Execute("Select", sSql)
        ' Any matching row means the name is taken, whatever the case of the remaining rows.
        If mDb.dtQuery.Rows.Count > 0 Then
            MsgBox("The Target Keyword List Is Already Available, Please Select Another Target Keyword List Name")
            Return False
        End If

    End Function
    ''' <summary>
    ''' Replaces the value combo's items with the current category's keyword list names, sorted by
    ''' name.
    ''' </summary>
    Public Sub Keyword_Command_MoveResult_Interface_cmbValue1KeywordCommand_FillOption()
        Keyword_Command_Interface_cmbValue1KeywordCommand_Clear()

        sSql = "SELECT sKeywordListName FROM tblKeywordList WHERE iCategoryId = " & iCurCategoryId & " ORDER BY sKeywordListName"
        Db_Data_Execute("Select", sSql)

        For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
            Keyword_Command_Interface_cmbValue1KeywordCommand_Add(mDb.dtQuery.Rows(i)("sKeywordListName"))
        Next
    End Sub

    Public Sub Keyword_Command_SelectByNote_Logic_Select()
        Keyword_Command_SelectByNote_Process_Select()

    End Sub
    Public Sub Keyword_Command_SelectByNote_Process_FillOpt()
        Keyword_Command_Interface_cmbValue1KeywordCommand_Clear()

        ' DISTINCT with Len(sNote) > 0 lists each non-empty note once, e.g. three rows noted
        ' "call" give a single "call" option.
        sSql = "SELECT DISTINCT sNote FROM tblKeyword WHERE iCategoryId = " & iCurCategoryId & " AND Len(sNote) > 0   ORDER BY sNote"
        Db_Data_Execute("Select", sSql)

        ' A blank first entry is added before the notes.
        Keyword_Command_Interface_cmbValue1KeywordCommand_Add("")
        For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
            Keyword_Command_Interface_cmbValue1KeywordCommand_Add(mDb.dtQuery.Rows(i)("sNote"))
        Next
    End Sub

    ''' <summary>
    ''' Checks every grid row whose note equals the chosen value, both in the grid cell and in the
    ''' database row, so the selection survives a refill.
    ''' </summary>
    Public Sub Keyword_Command_SelectByNote_Process_Select()

        Dim iCount As Long = 0
        Dim iStart As Long = 50
        ' This local sSql keeps the loop's statements out of the shared sSql field.
        Dim sSql As String

        For i As Integer = 0 To dgKeyword.Rows.Count - 1
            ' Rows with no note value are skipped, because ToString would fail on Nothing.
            If Not IsNothing(dgKeyword.Rows(i).Cells("sNote").Value) Then
                If dgKeyword.Rows(i).Cells("sNote").Value.ToString = Keyword_Command_Interface_cmbValue1KeywordCommand_Get Then
                    dgKeyword.Rows(i).Cells("bSelected").Value = True
                    sSql = "UPDATE tblKeyword SET bSelected = True WHERE iKeywordId = " & dgKeyword.Rows(i).Cells("iKeywordId").Value
                    Db_Data_Execute("Update", sSql)
                End If
            End If
        Next
    End Sub

    Private Sub cmbContactListName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbContactListName.SelectedIndexChanged
        ' Choosing a name resolves its id before the fill, because the fill routines read
        ' iCurContactListId.
        iCurContactListId = Contact_List_Helper_GetContactListId(Contact_List_Interface_cmbContactListName_Get)

        Contact_List_Process_Fill()

    End Sub
    '************************* Btn Go ****************
    Private Sub btnGoContactList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoContactList.Click
        ' The command combo's text is compared with the exact option strings; text that matches
        ' none of them does nothing.
        If Contact_List_Interface_CmbCommandContactList_Get() = "" Then
            MsgBox("Empty Command")
        ElseIf Contact_List_Interface_CmbCommandContactList_Get() = "Add" Then
            Contact_List_Logic_Add()
        ElseIf Contact_List_Interface_CmbCommandContactList_Get() = "Update" Then
            Contact_List_Logic_Update()
        ElseIf Contact_List_Interface_CmbCommandContactList_Get() = "Delete" Then
            Contact_List_Logic_Delete()
        ElseIf Contact_List_Interface_CmbCommandContactList_Get() = "Clear" Then
            Contact_List_Logic_Clear()
        ElseIf Contact_List_Interface_CmbCommandContactList_Get() = "Refresh" Then
            Contact_List_Logic_Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Contact_List_Helper_IsContactListNameAvailable returns True when the name already exists in
    ''' this category, so True here is a clash and blocks the insert.
    ''' </summary>
    Public Sub Contact_List_Logic_Add()
        If Contact_List_Helper_IsContactListNameAvailable(Contact_List_Interface_cmbContactListName_Get) Then
            MsgBox("Url Type is Already Available")
        Else
            ' After the insert the new id is resolved and filled, then the name combo and the
            ' import options are reloaded so the new list appears in them.
            Contact_List_Process_Add()
            iCurContactListId = Contact_List_Helper_GetContactListId(Contact_List_Interface_cmbContactListName_Get)
            Contact_List_Process_Fill()
            Contact_List_Interface_cmbContactListName_FillOption()
            OutputInputImport_Process_PopulateOption()
        End If

    End Sub

    ''' <summary>
    ''' Renames the list in iCurContactListId to the typed name; the clash check also finds a list
    ''' whose name is left unchanged, so saving the same name is refused.
    ''' </summary>
    Public Sub Contact_List_Logic_Update()
        If Contact_List_Helper_IsContactListNameAvailable(Contact_List_Interface_cmbContactListName_Get) Then
            MsgBox("Url Type is Already Available")
        Else
            Contact_List_Process_Update()
            Contact_List_Interface_cmbContactListName_FillOption()
        End If
    End Sub
    ''' <summary>
    ''' A list that still has contacts in the current category is refused; otherwise the user
    ''' confirms and the contacts and then the list are removed.
    ''' </summary>
    Public Sub Contact_List_Logic_Delete()
        Dim iContactListId As Long = Contact_List_Helper_GetContactListId(Contact_List_Interface_cmbContactListName_Get)
        If Contact_List_Helper_IsContactListNameApplied(iContactListId) Then
            MsgBox("This Url KeywordsContactListName is Applied")
        Else
            ' Answering No leaves everything unchanged.
            If MsgBox("Are You Sure ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            Contact_List_Process_Delete()
            Contact_List_Process_Clear()
            Contact_List_Interface_cmbContactListName_FillOption()

        End If
    End Sub
    ''' <summary>
    ''' Empties the name combo and then reloads its options from the database.
    ''' </summary>
    Public Sub Contact_List_Logic_Clear()
        Contact_List_Process_Clear()
        Contact_List_Interface_cmbContactListName_FillOption()
    End Sub
    ''' <summary>
    ''' Resolves the typed name again and reloads the grid and form info for it.
    ''' </summary>
    Public Sub Contact_List_Logic_Refresh()
        iCurContactListId = Contact_List_Helper_GetContactListId(Contact_List_Interface_cmbContactListName_Get)
        Contact_List_Process_Fill()
    End Sub

    'Url List
    Public Sub Contact_List_Process_Init()

        ' No list is chosen at start, so contact commands see -1 until a name is resolved.
        iCurContactListId = -1
        Array_Add(asTestStatus, "New")
        Array_Add(asTestStatus, "Success")
        Array_Add(asTestStatus, "Error - Form Not Fillable")
        Array_Add(asTestStatus, "Error - Form Not Submittable")
        Array_Add(asTestStatus, "Error - Captcha")
        Array_Add(asTestStatus, "Error - Other")

        ' Command options are loaded before the contact, command and form-info parts start, so the
        ' combos are ready when those parts fill.
        Contact_List_Interface_CmbCommandContactList_FillOption()
        Contact_List_Interface_cmbContactListName_FillOption()

        Contact_Contact_Logic_Init()
        Contact_Command_Process_Init()

        Contact_FormInfo_Process_Init()
    End Sub
    ''' <summary>
    ''' Fills the contact grid first and then the form-info view for the current list.
    ''' </summary>
    Private Sub Contact_List_Process_Fill()

        'Url
        Contact_Contact_Process_Fill()

        'UrlInfo
        iCurIndexFormInfo = 0
        Contact_FormInfo_Data_Open()
        Contact_FormInfo_Process_Fill()

    End Sub
    ''' <summary>
    ''' Inserts the typed name under the current category and then reads the new id back by name
    ''' into iCurContactListId.
    ''' </summary>
    Public Sub Contact_List_Process_Add()
        Dim sSql As String
        sSql = "INSERT INTO tblContactList(iCategoryId,sContactListName) VALUES(" & iCurCategoryId & ",'" & Replace(Contact_List_Interface_cmbContactListName_Get, "'", "''") & "')"
        Db_Data_Execute("Insert", sSql)

        iCurContactListId = Contact_List_Helper_GetContactListId(Contact_List_Interface_cmbContactListName_Get)
    End Sub
    ''' <summary>
    ''' Updates the row by iCurContactListId, which comes from the last selection or refresh and not
    ''' from the typed name.
    ''' </summary>
    Public Sub Contact_List_Process_Update()
        Dim sSql As String
        sSql = "UPDATE tblContactList SET sContactListName = '" & Replace(Contact_List_Interface_cmbContactListName_Get(), "'", "''") & "' WHERE iContactListId = " & iCurContactListId
        Db_Data_Execute("Update", sSql)

    End Sub
    ''' <summary>
    ''' Contacts go before the list, so no contact row is left pointing at a removed list id.
    ''' </summary>
    Public Sub Contact_List_Process_Delete()
        ' Delete Url
        sSql = "DELETE FROM tblContact WHERE iContactListId = " & iCurContactListId
        Db_Data_Execute("Delete", sSql)

        ' Delete UrlList
        sSql = "DELETE FROM tblContactList WHERE iContactListId = " & iCurContactListId
        Db_Data_Execute("Delete", sSql)
    End Sub

    ''' <summary>
    ''' Clears the typed text and the item list; Contact_List_Logic_Clear reloads the items
    ''' afterwards.
    ''' </summary>
    Public Sub Contact_List_Process_Clear()
        Contact_List_Interface_cmbContactListName_Fill("")
        Contact_List_Interface_cmbContactListName_Clear()
    End Sub

    ''' <summary>
    ''' Matches by name, taking the current category's list first, else the first list of that name
    ''' in another category (the schedule's list is one for all categories). Returns -1 when there
    ''' is none.
    ''' </summary>
    Public Function Contact_List_Helper_GetContactListId(ByVal sContactListName As String) As Long
        Dim sSql As String
        ' -1 is returned when no list of this name is found.
        Contact_List_Helper_GetContactListId = -1

        sSql = "SELECT iContactListId FROM tblContactList WHERE sContactListName = '" & Replace(sContactListName, "'", "''") & "' ORDER BY IIf(iCategoryId = ?, 0, 1)"
        ' The single "?" placeholder in the ORDER BY receives iCurCategoryId; clearing before and
        ' after leaves only this query's value in cmCategory's collection.
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", iCurCategoryId)
        Db_Data_Execute("Select", sSql)
        cmCategory.Parameters.Clear()
        If mDb.dtQuery.Rows.Count > 0 Then
            Contact_List_Helper_GetContactListId = mDb.dtQuery.Rows(0)("iContactListId")
        End If
    End Function

    ''' <summary>
    ''' Returns the name for an id, or Nothing when no row matches, because the return value is only
    ''' assigned when a row is found.
    ''' </summary>
    Public Function Contact_List_Helper_GetContactListName(ByVal iContactListId As Long) As String
        Dim sSql As String
        sSql = "SELECT sContactListName FROM tblContactList WHERE iContactListId = " & iContactListId

        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            Contact_List_Helper_GetContactListName = mDb.dtQuery.Rows(0)("sContactListName")
        End If
    End Function
    ''' <summary>
    ''' Returns iFindContactListId from the row with the highest iFindContactFormId in
    ''' tblFindContactList, or -1 when the table is empty.
    ''' </summary>
    Public Function Contact_List_Helper_GetNewContactListId() As Long
        Dim sSql As String
        Contact_List_Helper_GetNewContactListId = -1
        sSql = "SELECT iFindContactListId FROM tblFindContactList ORDER BY iFindContactFormId DESC"

        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            Contact_List_Helper_GetNewContactListId = mDb.dtQuery.Rows(0)("iFindContactListId")
        End If
    End Function
    ''' <summary>
    ''' True means a list with this name already exists in the current category; callers treat True
    ''' as a clash.
    ''' </summary>
    Public Function Contact_List_Helper_IsContactListNameAvailable(ByVal sContactListName As String) As Boolean
        Dim sSql As String
        Contact_List_Helper_IsContactListNameAvailable = False
        sSql = "SELECT sContactListName FROM tblContactList WHERE sContactListName = '" & Replace(sContactListName, "'", "''") & "' AND iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            Contact_List_Helper_IsContactListNameAvailable = True
        End If
    End Function

    ''' <summary>
    ''' True when at least one contact in the current category belongs to this list; Delete uses it
    ''' to refuse removing a list that is in use.
    ''' </summary>
    Public Function Contact_List_Helper_IsContactListNameApplied(ByVal iContactListId As Integer) As Boolean
        Dim sSql As String
        Contact_List_Helper_IsContactListNameApplied = False
        sSql = "SELECT sUrl FROM tblContact WHERE iContactListId = " & iContactListId & " AND iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            Contact_List_Helper_IsContactListNameApplied = True
        End If
    End Function

    ''' <summary>
    ''' Inserts without checking for a clash, then reads the id back by name and category; if
    ''' several lists share the name, the first row returned wins, and -1 means the read found
    ''' nothing.
    ''' </summary>
    Public Function Contact_List_Helper_CreateNewContactList(ByVal sContactListName As String) As Long
        Dim sSql As String
        Contact_List_Helper_CreateNewContactList = -1

        sSql = "INSERT INTO tblContactList(iCategoryId,sContactListName) VALUES(" & iCurCategoryId & ",'" & Replace(sContactListName, "'", "''") & "')"
        Db_Data_Execute("Insert", sSql)

        sSql = "SELECT iContactListId FROM tblContactList WHERE sContactListName = '" & Replace(sContactListName, "'", "''") & "' AND iCategoryId = " & iCurCategoryId

        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            Contact_List_Helper_CreateNewContactList = mDb.dtQuery.Rows(0)("iContactListId")
        End If

    End Function

    ''' <summary>
    ''' Appends without clearing, so FillOption should run only once on the same combo.
    ''' </summary>
    Public Sub Contact_List_Interface_CmbCommandContactList_Add(ByVal sValue As String)
        cmbCommandContactList.Items.Add(sValue)
    End Sub
    Public Sub Contact_List_Interface_CmbCommandContactList_Fill(ByVal sValue As String)
        cmbCommandContactList.Text = sValue
    End Sub
    ''' <summary>
    ''' These five strings have to match the comparisons in btnGoContactList_Click exactly.
    ''' </summary>
    Public Sub Contact_List_Interface_CmbCommandContactList_FillOption()
        Contact_List_Interface_CmbCommandContactList_Add("Add")
        Contact_List_Interface_CmbCommandContactList_Add("Update")
        Contact_List_Interface_CmbCommandContactList_Add("Delete")
        Contact_List_Interface_CmbCommandContactList_Add("Clear")
        Contact_List_Interface_CmbCommandContactList_Add("Refresh")
    End Sub

    Public Function Contact_List_Interface_CmbCommandContactList_Get() As String
        Return cmbCommandContactList.Text
    End Function

    Public Sub Contact_List_Interface_CmbCommandContactList_Clear()
        cmbCommandContactList.Items.Clear()
    End Sub

    '********************* cmbLName **********************
    Public Sub Contact_List_Interface_cmbContactListName_Add(ByVal sValue As String)
        cmbContactListName.Items.Add(sValue)
    End Sub
    Public Sub Contact_List_Interface_cmbContactListName_Fill(ByVal sValue As String)
        cmbContactListName.Text = sValue
    End Sub

    Private Sub Contact_List_Interface_cmbContactListName_FillOption()
        Dim sSql As String
        Contact_List_Interface_cmbContactListName_Clear()
        sSql = "SELECT sContactListName FROM tblContactList WHERE iCategoryId = " & iCurCategoryId & " ORDER BY sContactListName"

        Db_Data_Execute("Select", sSql)
        For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
            Contact_List_Interface_cmbContactListName_Add(mDb.dtQuery.Rows(i)("sContactListName"))
        Next
    End Sub
    ''' <summary>
    ''' Trimming means " Leads " and "Leads" resolve to the same list in lookups and inserts.
    ''' </summary>
    Public Function Contact_List_Interface_cmbContactListName_Get() As String
        Return cmbContactListName.Text.Trim
    End Function
    Public Sub Contact_List_Interface_cmbContactListName_Clear()
        cmbContactListName.Items.Clear()
    End Sub

    '********************* dg Url ***********
    Public Sub Contact_List_Interface_dgContact_Init()
        dgContact.Columns("iContactId").Visible = False
    End Sub

    ''' <summary>
    ''' Matches the URL across all contacts, with no list or category filter, using its own
    ''' DataTable instead of mDb.dtQuery.
    ''' </summary>
    Public Function Contact_List_Helper_IsUrlAvailable(ByVal sUrl As String) As Boolean
        Dim dt As DataTable
        Dim sSql As String

        Contact_List_Helper_IsUrlAvailable = False

        sSql = "SELECT sUrl FROM tblContact WHERE sUrl = '" & Replace(sUrl, "'", "''") & "' "
        dt = New DataTable
        mDb.Db_Data_Execute2("Select", sSql, dt)

        If dt.Rows.Count > 0 Then
            Contact_List_Helper_IsUrlAvailable = True
        End If
    End Function

    '--------------------- btn go -------------
    Private Sub btnGoContactContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoContactContact.Click
        ' Each command refills what it changed; afterwards the status options are refreshed for
        ' every non-empty command, including text that matches no option.
        If Contact_Contact_Interface_cmbCommandContactContact_Get() = "" Then
            MsgBox("Empty Command")
        Else
            If Contact_Contact_Interface_cmbCommandContactContact_Get() = "Add" Then
                Contact_Contact_Logic_Add()
            ElseIf Contact_Contact_Interface_cmbCommandContactContact_Get() = "Update" Then
                Contact_Contact_Logic_Update()
            ElseIf Contact_Contact_Interface_cmbCommandContactContact_Get() = "Delete Result - Selected" _
                Or Contact_Contact_Interface_cmbCommandContactContact_Get() = "Delete Result - All" Then
                Contact_Contact_Logic_Delete()
            ElseIf Contact_Contact_Interface_cmbCommandContactContact_Get() = "Delete Result - Accepted" Then
                Contact_Contact_Logic_DeleteAccepted()
            ElseIf Contact_Contact_Interface_cmbCommandContactContact_Get() = "Delete Result - Rejected" Then
                Contact_Contact_Logic_DeleteRejected()
            ElseIf Contact_Contact_Interface_cmbCommandContactContact_Get() = "Delete Result - Empty" Then
                Contact_Contact_Logic_DeleteEmpty()
            ElseIf Contact_Contact_Interface_cmbCommandContactContact_Get() = "Clear" Then
                Contact_Contact_Logic_Clear()
            ElseIf Contact_Contact_Interface_cmbCommandContactContact_Get() = "Refresh" Then
                Contact_Contact_Process_Fill()
            End If

            Contact_Contact_Helper_FillStatusUrlOption()
        End If
    End Sub

    Private Sub dgContact_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        iCurRowUrl = dgContact.CurrentRow.Index
        Contact_Contact_Interface_dgContact_FillFromGrid()
    End Sub

    Private Sub btnUp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dgContact.FirstDisplayedScrollingRowIndex = dgContact.CurrentRow.Index
    End Sub

    ''' <summary>
    ''' A null URL cell is ignored; otherwise the address built from the URL is opened through the
    ''' shell.
    ''' </summary>
    Private Sub dgContact_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgContact.DoubleClick
        If IsDBNull(dgContact.CurrentRow.Cells("sUrl").Value) Then Exit Sub
        Contact_Contact_Process_Go(dgContact.CurrentRow.Cells("sUrl").Value)
    End Sub
    ''' <summary>
    ''' Records the clicked row, clears the edit fields and reloads them from that row, so the
    ''' fields always show the current row.
    ''' </summary>
    Private Sub dgContact_Click2(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgContact.Click
        If dgContact.CurrentCell.ColumnIndex = 3 Then

        End If
        iCurRowUrl = dgContact.CurrentRow.Index
        Contact_Contact_Process_Clear()
        Contact_Contact_Interface_dgContact_FillFromGrid()
    End Sub


    ''' <summary>
    ''' A click on any cell content jumps to the matching form-info record.
    ''' </summary>
    Private Sub dgContact_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgContact.CellContentClick
        Contact_Contact_Logic_GoToFormInfo()
    End Sub

    Private Sub btnRoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    '----------------------------------------- Url --------------------------------------
    Public Sub Contact_Contact_Process_Go(ByVal sUrl As String)
        ' Process.Start hands the address to the operating system, which opens it with the default
        ' handler for that kind of address.
        System.Diagnostics.Process.Start(FindContact_View_Helper_GetWebAddress(sUrl))
    End Sub
    ''' <summary>
    ''' Validation runs first, and the "Trial-Off" account type adds a keyword check; either failure
    ''' returns before anything is inserted.
    ''' </summary>
    Public Sub Contact_Contact_Logic_Add()
        If Not Contact_Contact_Helper_IsValid() Then Exit Sub
        If sAccountType = "Trial-Off" Then
            If Not Contact_Contact_AdminMode_Helper_IsKeywordValid() Then Exit Sub
        End If

        Contact_Contact_Edit_Process_Add()
        Contact_Contact_Process_Fill()
    End Sub
    ''' <summary>
    ''' Looks up form info by the current row's URL and switches to the form-info tab only when a
    ''' record was found, so a miss leaves the view as it was.
    ''' </summary>
    Public Sub Contact_Contact_Logic_GoToFormInfo()
        Dim sUrl As String
        Dim bFound As Boolean

        sUrl = Contact_Contact_Interface_dgContact_GetCurrentUrl()
        bFound = Contact_FormInfo_Data_GoToFormInfo_ByUrl(sUrl)

        If bFound Then
            Contact_FormInfo_Process_Fill()
            Me.tabContact.SelectTab("tabFormInfo")
        End If
    End Sub
    Public Sub Contact_Contact_Logic_Init()
        ' Mode 1 is the start mode, set before the contact data is opened.
        iCurModeUrl = 1

        Contact_Contact_Data_Open()
        Contact_Contact_Interface_cmbCommandContactContact_FillOption()

        Contact_Contact_Interface_dgContact_Init()
    End Sub
    Public Sub Contact_Contact_Logic_Update()
        Contact_Contact_Edit_Process_Update()
        Contact_Contact_Process_Fill()
    End Sub
    ''' <summary>
    ''' Reloads the whole list, then selects and scrolls to the remembered row if it still exists,
    ''' e.g. with 5 rows left and iCurRowUrl = 7 the restore is skipped.
    ''' </summary>
    Public Sub Contact_Contact_Logic_UpdateBulk()
        Contact_List_Process_Fill()
        If dgContact.Rows.Count > iCurRowUrl Then

            dgContact.Rows(iCurRowUrl).Selected = True
            dgContact.FirstDisplayedScrollingRowIndex = iCurRowUrl
        End If

        Contact_Contact_Process_Clear()
    End Sub
    Public Sub Contact_Contact_Process_Clear()
        Contact_Contact_Interface_txtUrlContactContact_Fill("")
        Contact_Contact_Interface_cmbStatusContactContact_Fill("")
    End Sub
    ''' <summary>
    ''' After deleting, the list is refilled, the remembered row is restored if it is still in
    ''' range, and the edit fields are reloaded from the grid.
    ''' </summary>
    Public Sub Contact_Contact_Logic_Delete()

        If Contact_Contact_Interface_cmbCommandContactContact_Get() = "Delete Result - Selected" Then
            Contact_Contact_Edit_Process_Delete("Selected")
        ElseIf Contact_Contact_Interface_cmbCommandContactContact_Get() = "Delete Result - All" Then
            Contact_Contact_Edit_Process_Delete("All")
        End If
        Contact_List_Process_Fill()
        If dgContact.Rows.Count > iCurRowUrl Then
            dgContact.Rows(iCurRowUrl).Selected = True
            dgContact.FirstDisplayedScrollingRowIndex = iCurRowUrl
        End If
        Contact_Contact_Interface_dgContact_FillFromGrid()


    End Sub

    ''' <summary>
    ''' Removes the current list's "Accepted" contacts and restores the grid position the same way
    ''' as the other delete commands.
    ''' </summary>
    Public Sub Contact_Contact_Logic_DeleteAccepted()
        Contact_Contact_Edit_Process_DeleteStatus("Accepted")
        Contact_List_Process_Fill()
        If dgContact.Rows.Count > iCurRowUrl Then
            dgContact.Rows(iCurRowUrl).Selected = True
            dgContact.FirstDisplayedScrollingRowIndex = iCurRowUrl
        End If

        Contact_Contact_Interface_dgContact_FillFromGrid()
    End Sub
    ''' <summary>
    ''' Removes the current list's "Rejected" contacts and then refills and restores the grid
    ''' position.
    ''' </summary>
    Public Sub Contact_Contact_Logic_DeleteRejected()
        Contact_Contact_Edit_Process_DeleteStatus("Rejected")
        Contact_List_Process_Fill()
        If dgContact.Rows.Count > iCurRowUrl Then
            dgContact.Rows(iCurRowUrl).Selected = True
            dgContact.FirstDisplayedScrollingRowIndex = iCurRowUrl
        End If

        Contact_Contact_Interface_dgContact_FillFromGrid()
    End Sub
    ''' <summary>
    ''' Removes contacts whose status is NULL and then refills and restores the grid position.
    ''' </summary>
    Public Sub Contact_Contact_Logic_DeleteEmpty()
        Contact_Contact_Edit_Process_DeleteEmpty()
        Contact_List_Process_Fill()
        If dgContact.Rows.Count > iCurRowUrl Then
            dgContact.Rows(iCurRowUrl).Selected = True
            dgContact.FirstDisplayedScrollingRowIndex = iCurRowUrl
        End If

        Contact_Contact_Interface_dgContact_FillFromGrid()

    End Sub
    Public Sub Contact_Contact_Logic_Clear()
        Contact_Contact_Process_Clear()
    End Sub
    ''' <summary>
    ''' Scrolls the remembered row to the top of the grid when it is not -1.
    ''' </summary>
    Public Sub Contact_List_Process_CurrentPositionAtTop()
        If iCurRowUrl > -1 Then
            dgContact.FirstDisplayedScrollingRowIndex = iCurRowUrl
        End If
    End Sub
    ''' <summary>
    ''' Forgets the current list, so later contact commands see -1.
    ''' </summary>
    Public Sub Contact_Contact_Process_Reset()
        iCurContactListId = -1
    End Sub

    ''' <summary>
    ''' Uses iCurContactListId as the list; if no list has been resolved, -1 is written as the list
    ''' id.
    ''' </summary>
    Public Sub Contact_Contact_Edit_Process_Add()
        Dim sSql As String

        sSql = "INSERT INTO tblContact(iCategoryId,iContactListId,sUrl,sUsedStatus) VALUES(" & iCurCategoryId & "," & _
                                     iCurContactListId & ",'" & _
                                     Replace(Contact_Contact_Interface_txtUrlContactContact_Get(), "'", "''") & "','" & _
                                     Replace(Contact_Contact_Interface_cmbStatusContactContact_Get(), "'", "''") & "')"
        Db_Data_Execute("Insert", sSql)
    End Sub
    ''' <summary>
    ''' Any mode other than "Selected" deletes every contact in the current list.
    ''' </summary>
    Public Sub Contact_Contact_Edit_Process_Delete(ByVal sMode As String)
        ' Delete Url
        sSql = "DELETE FROM tblContact WHERE iContactListId = " & iCurContactListId
        If sMode = "Selected" Then sSql = sSql & " AND bSelected = True"
        Db_Data_Execute("Delete", sSql)
    End Sub
    ''' <summary>
    ''' Only NULL status counts as empty here; a row added with a blank status combo stores '' and
    ''' is not removed.
    ''' </summary>
    Public Sub Contact_Contact_Edit_Process_DeleteEmpty()
        sSql = "DELETE FROM tblContact WHERE iContactListId = " & iCurContactListId & " AND sUsedStatus Is NULL"
        Db_Data_Execute("Delete", sSql)
    End Sub
    ''' <summary>
    ''' Deletes the contacts of the current list that hold this status, e.g. "Accepted".
    ''' </summary>
    Public Sub Contact_Contact_Edit_Process_DeleteStatus(ByVal sStatus As String)
        ' OleDb binds "?" placeholders by position, so the list id has to be added before the
        ' status to match the WHERE order.
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", iCurContactListId)
        cmCategory.Parameters.AddWithValue("?", sStatus)
        sSql = "DELETE FROM tblContact WHERE iContactListId = ? AND sUsedStatus = ?"
        Db_Data_Execute("Delete", sSql)
        cmCategory.Parameters.Clear()
    End Sub
    ''' <summary>
    ''' Writes the text box and status combo into the contact of the grid's current row, selected by
    ''' its hidden iContactId.
    ''' </summary>
    Public Sub Contact_Contact_Edit_Process_Update()
        sSql = "UPDATE tblContact SET sUrl = '" & Replace(Contact_Contact_Interface_txtUrlContactContact_Get(), "'", "''") & "'," & _
                                    "sUsedStatus = '" & Replace(Contact_Contact_Interface_cmbStatusContactContact_Get(), "'", "''") & "' " & _
                 "WHERE iContactId = " & dgContact.CurrentRow.Cells("iContactId").Value
        Db_Data_Execute("Update", sSql)
    End Sub

    ''' <summary>
    ''' Opens the command data, then fills the grid and the record count label from it, in that
    ''' order.
    ''' </summary>
    Public Sub Contact_Contact_Process_Fill()

        Contact_Command_Data_Open()
        Contact_Contact_Interface_dgContact_Fill()
        Contact_Contact_RecordCount_lblRecordCountContact_Command_Fill()
    End Sub

End Class
