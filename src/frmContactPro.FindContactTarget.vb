Imports Microsoft
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    Friend WithEvents wbFindTarget As System.Windows.Forms.WebBrowser

    ''' <summary>
    ''' Sends the sUrl of every row whose sGoogle is "New" to the output list; other and empty
    ''' values are skipped.
    ''' </summary>
    Public Sub Contact_Command_Output_Process_OutputNew()
        Dim i As Integer
        For i = 0 To dgContact.Rows.Count - 1
            ' Comparing a DBNull cell with a string would throw, so null cells are filtered out
            ' first.
            If IsDBNull(dgContact.Rows(i).Cells("sGoogle").Value) = False Then
                If dgContact.Rows(i).Cells("sGoogle").Value = "New" Then
                    OutputInput_Data_Add(dgContact.Rows(i).Cells("sUrl").Value)
                End If
            End If
        Next
    End Sub
    Public Sub Contact_Command_View_Logic_View()
        Dim sUrl As String
        If Contact_Command_Interface_cmbCommandContactCommand_Get() = "Open In Browser - Url" Then
            sUrl = dgContact.CurrentRow.Cells("sUrl").Value
        ElseIf Contact_Command_Interface_cmbCommandContactCommand_Get() = "Open In Browser - Base" Then
            Dim sBaseUrl As String = Helper_Url_GetBaseUrl(dgContact.CurrentRow.Cells("sUrl").Value)
            sUrl = "www." & sBaseUrl
        End If
        FindContact_View_Process_Navigate(sUrl)
    End Sub
    ''' <summary>
    ''' Any click records the row index, but only a click in column 3 toggles selection.
    ''' </summary>
    Private Sub dgContact_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgContact.CellContentClick
        iCurRowUrl = dgContact.CurrentRow.Index
        If dgContact.CurrentCell.ColumnIndex = 3 Then
            Url_Selected_Process_UpdateSelected()
        End If
    End Sub
    ''' <summary>
    ''' Writes the inverse of the current cell value. For example, a cell holding True produces "SET
    ''' bSelected = False".
    ''' </summary>
    Public Sub Url_Selected_Process_UpdateSelected()
        Dim bSelected As Boolean
        If dgContact.CurrentRow.Cells("bSelected").Value = True Then
            bSelected = False
        Else
            bSelected = True
        End If
        ' The Boolean is concatenated as its text True or False into the SQL.
        Dim sSql As String = "UPDATE tblContact SET bSelected = " & bSelected & " WHERE iContactId = " & dgContact.CurrentRow.Cells("iContactId").Value
        Db_Data_Execute("Update", sSql)
    End Sub

    Dim sModeFindContact As String
    Dim iCurIndexSearchEngine As Long
    Dim sGetSERMode As String
    Dim sFilterMode As String

    Dim iCurIndexFindTarget As Long
    ''' <summary>
    ''' Holds ids as text and runs parallel to asLinks: index i of both arrays refers to the same
    ''' tblFindContact row.
    ''' </summary>
    Dim aiFindContactId() As String
    Dim asLinks() As String
    Dim sModeFindTarget As String
    Dim sFillFormType As String
    Dim sFormName As String
    ''' <summary>
    ''' asField and asFieldValue are parallel; asFieldValue needs at least as many entries as
    ''' asField.
    ''' </summary>
    Dim asField() As String
    Dim asFieldValue() As String
    Dim sSubmitFormType As String
    Dim sSubmitValue As String
    Dim iCurrentGrandIndexFindTarget As Long
    Dim iGrandTotalFindTarget As Long
    Dim lCurRow As Long

    ''' <summary>
    ''' Each row's new value is written first, then the grid is reloaded so it shows what the
    ''' database holds.
    ''' </summary>
    Private Sub chkAllFindContact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllFindContact.CheckedChanged
        FindContact_Process_SelectAll()
        FindContact_Process_Fill()
    End Sub
    Private Sub btnGoFindContact_Click_1(sender As Object, e As EventArgs) Handles btnGoFindContact.Click
        If FindContact_Interface_CmbCommandFindContact_Get() = "" Then
            MsgBox("Empty Command")
            Exit Sub
        End If
        ' Commands are matched by their exact display text, so the combo items and these strings
        ' must stay identical.
        If FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Keyword" Or FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Keyword List" Or FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Selected Keywords" Then
            FindContact_GetSER_Logic_Start()
            Exit Sub
        End If
        If FindContact_Interface_CmbCommandFindContact_Get() = "Scrape - Get Link Value" Or FindContact_Interface_CmbCommandFindContact_Get() = "Scrape - Get Link Text" Or FindContact_Interface_CmbCommandFindContact_Get() = "Scrape - Get Link Value - Include - Text" Or FindContact_Interface_CmbCommandFindContact_Get() = "Scrape - Get Link Value - Exclude" Or FindContact_Interface_CmbCommandFindContact_Get() = "Scrape - Get Link Text - Exclude" Then
            Exit Sub
        End If
        If FindContact_Interface_CmbCommandFindContact_Get() = "Verify Google Captcha" Then
            sGetSERMode = "Verify"
            wbGetSER.Navigate("https://www.google.com.au/search?q=go")
            Exit Sub
        End If
        If FindContact_Interface_CmbCommandFindContact_Get() = "Add To 3. Url List" Then
            FindContact_Move_Logic_Move()
            Exit Sub
        End If

        If FindContact_Interface_CmbCommandFindContact_Get() = "Delete Result - Selected" Then
            Exit Sub
        End If
        If FindContact_Interface_CmbCommandFindContact_Get() = "Send Result To Output - New" Or FindContact_Interface_CmbCommandFindContact_Get() = "Send Result To Output - Add" Then
            Exit Sub
        End If
        If FindContact_Interface_CmbCommandFindContact_Get() = "Open In Browser - Base" Then
            Exit Sub
        End If
        If FindContact_Interface_CmbCommandFindContact_Get() = "Open In Browser - Url" Then
            Exit Sub
        End If

    End Sub
    Private Sub cmbCommandFindContact_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCommandFindContact.SelectedIndexChanged
        FindContact_Logic_Custom_Start()
    End Sub
    Private Sub dgFindContact_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFindContact.CellValueChanged
        FindContact_Process_UpdateCellValueChange()
    End Sub
    Private Sub dgFindContact_CellContextMenuStripChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
    Private Sub dgFindContact_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sUrl As String = dgFindContact.CurrentRow.Cells("sUrl").Value
        If sUrl.Substring(0, 4) <> "http" Then
            sUrl = "http://" & sUrl
        End If
    End Sub


    ''' <summary>
    ''' Data_Open must run before dgFindContact_Init, because Init binds dtFindContact and addresses
    ''' its columns by name.
    ''' </summary>
    Sub FindContact_Logic_Init()
        FindContact_Process_Init_Reset()
        FindContact_Process_Init_Set()
        FindContact_Resize_Process_Init()
        FindContact_Data_Open()
        FindContact_Interface_dgFindContact_Init()
        FindContact_FindTarget_Interface_wbFindTarget_Init()
        FindContact_FindTarget_Interface_wbGetSER_Init()

        FindContact_Interface_dgFindContact_Fill()
        FindContact_Interface_cmbValue1FindContact_FillOption()
        FindContact_Interface_cmbValue2FindContact_FillOption()
        FindContact_Interface_cmbValue3FindContact_FillOption()
        FindContact_Interface_cmbValue4FindContact_FillOption()
        FindContact_Process_Fill()

        FindContact_GetSER_Logic_Init()
        FindContact_FindTarget_Logic_Init()
        FindContactTimer_Process_Init()
        FindContact_Command_Process_Init()
        FindContact_Command_Command_Process_Init()
    End Sub
    Sub FindContact_Process_Init_Reset()
        iCurIndexSearchEngine = -1
    End Sub
    Sub FindContact_Process_Init_Set()
        ' -1 means no search engine has been used yet. The names are stored by index: 0 Google, 1
        ' Yahoo, 2 Bing.
        iCurIndexSearchEngine = -1
        asSearchEngine(0) = "Google"
        asSearchEngine(1) = "Yahoo"
        asSearchEngine(2) = "Bing"
        sModeFindContact = "All"
    End Sub
    Sub FindContact_Process_Clear()
        FindContact_Interface_cmbValue1FindContact_Clear()
        FindContact_Interface_cmbValue2FindContact_Clear()
        FindContact_Interface_cmbValue3FindContact_Clear()
        FindContact_Interface_cmbValue4FindContact_Clear()
    End Sub
    ''' <summary>
    ''' dgFindContact_Fill only refreshes, so the query has to be reloaded into dtFindContact just
    ''' before it.
    ''' </summary>
    Sub FindContact_Process_Fill()
        FindContact_Data_Open()
        FindContact_Interface_dgFindContact_Fill()
        FindContact_Interface_lblRecordCountFindContact_Fill()
    End Sub
    Sub FindContact_Process_Output()
        Dim sResult As String
        Dim i As Integer
        For i = 0 To dgFindContact.Rows.Count - 1
            If dgFindContact.Rows(i).Cells("bSelected").Value = True Then
                sResult &= dgFindContact.Rows(i).Cells("sUrl").Value & vbCrLf
            End If
        Next
        OutputInput_Interface_txtOutputInput_Fill(sResult)
        OutputInput_Interface_lblLineOutputInput_Fill()
    End Sub
    Sub FindContact_Process_SelectAll()
        Dim i As Integer
        Dim sSql As String
        ' Stops at Count - 2, leaving out the grid's last row, which is the new-record row.
        For i = 0 To dgFindContact.Rows.Count - 2
            sSql = "UPDATE tblFindContact SET bSelected = " & FindContact_Interface_chkAllFindContact_Get() & " WHERE " _
                 & "iFindContactId = " & dgFindContact.Rows(i).Cells("iFindContactId").Value
            Db_Data_Execute("Update", sSql)
        Next
    End Sub
    ''' <summary>
    ''' Has no WHERE clause, so it sets every row in tblFindContact, including rows hidden by the
    ''' Research filter.
    ''' </summary>
    Sub FindContact_Process_SelectAll(ByVal bSelected As Boolean)
        Dim sSql As String
        sSql = "UPDATE tblFindContact SET bSelected = " & bSelected
        Db_Data_Execute("Update", sSql)
    End Sub

    ''' <summary>
    ''' Writes the current row's checkbox value straight back after each cell edit.
    ''' </summary>
    Sub FindContact_Process_UpdateCellValueChange()
        Dim sSql As String = "UPDATE tblFindContact SET bSelected = " & dgFindContact.CurrentRow.Cells("bSelected").Value & " WHERE iFindContactId = " & dgFindContact.CurrentRow.Cells("iFindContactId").Value
        Db_Data_Execute("Update", sSql)
    End Sub
    Sub FindContact_Logic_Custom_Start()
        FindContact_Process_Custom_Reset()
        FindContact_Process_Custom_Start()
    End Sub
    Sub FindContact_Process_Custom_Reset()

    End Sub
    Sub FindContact_Process_Custom_Start()
        FindContact_Process_Clear()
        ' Every command searches with the engines, country and pages chosen below.
        FindContact_Interface_cmbValue2FindContact_FillOption()
        FindContact_Interface_cmbValue3FindContact_FillOption()
        FindContact_Interface_cmbValue4FindContact_FillOption()
        If FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Keyword" Then
            FindContact_Interface_lblInstruction1FindContact_Fill("Enter Keyword")
            Exit Sub
        End If
        If FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Keyword List" Then
            FindContact_Interface_cmbValue1FindContact_FillOption()
            FindContact_Interface_lblInstruction1FindContact_Fill("Select Keyword List")
            Exit Sub
        End If
        If FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Selected Keywords" Then
            FindContact_Interface_lblInstruction1FindContact_Fill("Select Keyword ")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns the highest existing id, or 1 when the table is empty. Called right after an insert,
    ''' it treats the newest row as the one with the largest id. For example, ids 1 to 7 give 7.
    ''' </summary>
    Function FindContact_Helper_GetNewFindContactFormId() As Long
        Dim lReturn As Long = -1
        Dim sSql As String = "SELECT iFindContactFormId FROM tblFindContactForm ORDER BY iFindContactFormId DESC"
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            lReturn = mDb.dtQuery.Rows(0)("iFindContactFormId")
        Else
            lReturn = 1
        End If
        Return lReturn
    End Function

    Sub FindContact_Data_Open()
        ' "1 = 1" lets each optional filter be appended with AND.
        Dim sSql As String = "SELECT * FROM tblFindContact WHERE 1 = 1"
        If sModeFindContact = "Research" Then
            ' Single quotes are doubled for the SQL literal, so o'neil becomes 'o''neil'. The
            ' filter matches the text anywhere in sUrl.
            sSql &= " AND sUrl LIKE '%" & Replace(FunctionSearch_Interface_cmbSearchResearch_Get(), "'", "''") & "%' "
        End If
        If FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "List Result - By Url" Then
            sSql &= " ORDER BY sUrl "
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "List Result - By Keyword" Then
            sSql &= " ORDER BY sKeyword "
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "List Result - By Search Engine" Then
            sSql &= " ORDER BY sSearchEngine "
        Else
            sSql &= " ORDER BY sUrl "
        End If
        mDb.Db_Data_Execute2("Select", sSql, dtFindContact)
    End Sub

    Sub FindContact_Interface_dgFindContact_Init()
        dgFindContact.DataSource = dtFindContact
        ' The id column is hidden but must stay in the grid, because the selection updates read
        ' it.
        dgFindContact.Columns("iFindContactId").Visible = False
        dgFindContact.Columns("sUsedStatus").Visible = False
        dgFindContact.Columns("sUrl").Width = 300
        dgFindContact.Columns("sKeyword").Width = 200
        dgFindContact.Columns("bSelected").HeaderText = "Selected"
        dgFindContact.Columns("bSelected").Width = 50
        dgFindContact.Columns("sUrl").HeaderText = "Url"
        dgFindContact.Columns("sKeyword").HeaderText = "Keyword"
        dgFindContact.Columns("sSearchEngine").HeaderText = "Search Engine"
        dgFindContact.Columns("iPage").HeaderText = "Page"
    End Sub
    Sub FindContact_Interface_dgFindContact_Fill()
        dgFindContact.Refresh()
    End Sub

    ''' <summary>
    ''' lCurRow must be a valid row index, or Rows(lCurRow) throws.
    ''' </summary>
    Sub FindContact_Interface_dgFindContact_ScrollToRow()
        dgFindContact.Rows(lCurRow).Selected = True
        dgFindContact.FirstDisplayedScrollingRowIndex = lCurRow
        dgFindContact.Update()
    End Sub
    Sub FindContact_Interface_lblInstruction1FindContact_Fill(ByVal sValue As String)
        lblInstruction1FindContact.Text = sValue
    End Sub
    Function FindContact_Interface_lblInstruction1FindContact_Get() As String
        Return lblInstruction1FindContact.Text
    End Function
    Sub FindContact_Interface_lblInstruction1FindContact_SetVisible(ByVal bValue As Boolean)
        lblInstruction1FindContact.Visible = bValue
    End Sub
    Sub FindContact_Interface_chkAllFindContact_Fill(ByVal bValue As Boolean)
        chkAllFindContact.Checked = bValue
    End Sub
    Function FindContact_Interface_chkAllFindContact_Get() As Boolean
        ' CheckState converts to Boolean: Unchecked gives False, while Checked and Indeterminate
        ' both give True.
        Return chkAllFindContact.CheckState
    End Function

    Sub FindContact_Interface_CmbCommandFindContact_Add(ByVal sValue As String)
        cmbCommandFindContact.Items.Add(sValue)
    End Sub
    Sub FindContact_Interface_CmbCommandFindContact_Fill(ByVal sValue As String)
        cmbCommandFindContact.Text = sValue
    End Sub
    Sub FindContact_Interface_CmbCommandFindContact_FillOption()
        FindContact_Interface_CmbCommandFindContact_Add("Get Search Engine Result - By Keyword")
        FindContact_Interface_CmbCommandFindContact_Add("Get Search Engine Result - By Keyword List")
        FindContact_Interface_CmbCommandFindContact_Add("Get Search Engine Result - By Selected Keywords")
    End Sub
    Function FindContact_Interface_CmbCommandFindContact_Get() As String
        Return cmbCommandFindContact.Text
    End Function
    Sub FindContact_Interface_CmbCommandFindContact_Clear()
        cmbCommandFindContact.Items.Clear()
    End Sub

    Sub FindContact_Interface_cmbValue1FindContact_Add(ByVal sValue As String)
        cmbValue1FindContact.Items.Add(sValue)
    End Sub
    Sub FindContact_Interface_cmbValue1FindContact_Fill(ByVal sValue As String)
        cmbValue1FindContact.Text = sValue
    End Sub
    Sub FindContact_Interface_cmbValue1FindContact_FillOption()
        Dim i As Integer
        sSql = "SELECT sKeywordListName FROM tblKeywordList ORDER BY sKeywordListName"
        FindContact_Interface_cmbValue1FindContact_Clear()
        Db_Data_Execute("Select", sSql)
        For i = 0 To mDb.dtQuery.Rows.Count - 1
            If IsNothing(mDb.dtQuery.Rows(i)("sKeywordListName")) = False Then
                FindContact_Interface_cmbValue1FindContact_Add(mDb.dtQuery.Rows(i)("sKeywordListName"))
            End If
        Next
    End Sub
    Function FindContact_Interface_cmbValue1FindContact_Get() As String
        Return cmbValue1FindContact.Text.Trim
    End Function
    Sub FindContact_Interface_cmbValue1FindContact_Clear()
        cmbValue1FindContact.Items.Clear()
    End Sub

    Sub FindContact_Interface_cmbValue2FindContact_Add(ByVal sValue As String)
        cmbValue2FindContact.Items.Add(sValue)
    End Sub
    Sub FindContact_Interface_cmbValue2FindContact_Fill(ByVal sValue As String)
        cmbValue2FindContact.Text = sValue
    End Sub
    Sub FindContact_Interface_cmbValue2FindContact_FillOption()
        FindContact_Interface_cmbValue2FindContact_Clear()
        FindContact_Interface_cmbValue2FindContact_Add("Google & Yahoo & Bing")
        FindContact_Interface_cmbValue2FindContact_Add("Google & Bing")
        FindContact_Interface_cmbValue2FindContact_Add("Google")
        FindContact_Interface_cmbValue2FindContact_Add("Yahoo")
        FindContact_Interface_cmbValue2FindContact_Add("Bing")
        FindContact_Interface_cmbValue2FindContact_Fill("Google & Yahoo & Bing")
    End Sub
    Function FindContact_Interface_cmbValue2FindContact_Get() As String
        Return cmbValue2FindContact.Text.Trim
    End Function
    Sub FindContact_Interface_cmbValue2FindContact_Clear()
        cmbValue2FindContact.Items.Clear()
    End Sub

    Sub FindContact_Interface_cmbValue3FindContact_Fill(ByVal sValue As String)
        cmbValue3FindContact.Text = sValue
    End Sub
    Sub FindContact_Interface_cmbValue3FindContact_FillOption()
        FindContact_Interface_cmbValue3FindContact_Clear()
        FindContact_Interface_cmbValue3FindContact_Add("US")
        FindContact_Interface_cmbValue3FindContact_Add("UK")
        FindContact_Interface_cmbValue3FindContact_Add("Australia")
        FindContact_Interface_cmbValue3FindContact_Add("Canada")
        FindContact_Interface_cmbValue3FindContact_Fill("US")
    End Sub
    Sub FindContact_Interface_cmbValue3FindContact_Add(ByVal sValue As String)
        cmbValue3FindContact.Items.Add(sValue)
    End Sub
    Function FindContact_Interface_cmbValue3FindContact_Get() As String
        Return cmbValue3FindContact.Text.Trim
    End Function
    Sub FindContact_Interface_cmbValue3FindContact_Clear()
        cmbValue3FindContact.Items.Clear()
    End Sub

    Sub FindContact_Interface_cmbValue4FindContact_Fill(ByVal sValue As String)
        cmbValue4FindContact.Text = sValue
    End Sub
    Sub FindContact_Interface_cmbValue4FindContact_FillOption()
        Dim i As Integer
        FindContact_Interface_cmbValue4FindContact_Clear()
        For i = 1 To 10
            FindContact_Interface_cmbValue4FindContact_Add(i)
        Next
        FindContact_Interface_cmbValue4FindContact_Fill(1)
    End Sub
    Sub FindContact_Interface_cmbValue4FindContact_Add(ByVal sValue As String)
        cmbValue4FindContact.Items.Add(sValue)
    End Sub
    Function FindContact_Interface_cmbValue4FindContact_Get() As String
        Return cmbValue4FindContact.Text.Trim
    End Function
    Sub FindContact_Interface_cmbValue4FindContact_Clear()
        cmbValue4FindContact.Items.Clear()
    End Sub

    Sub FindContact_Interface_lblRecordCountFindContact_Fill()
        ' Count - 1 leaves out the new-record row. For example, 11 grid rows show "10 Record(s)".
        lblRecordCountFindContact.Text = dgFindContact.Rows.Count - 1 & " Record(s) "
    End Sub

    Sub FindContact_FindTarget_Interface_wbFindTarget_Init()
        wbFindTarget.ScriptErrorsSuppressed = True
    End Sub
    Sub FindContact_FindTarget_Interface_wbGetSER_Init()
        wbGetSER.ScriptErrorsSuppressed = True
    End Sub
    Sub FindContact_Interface_wbGetSER_Navigate(ByVal sUrl As String)
        wbGetSER.Navigate(sUrl)
    End Sub

    Private Sub wbFindTarget_DocumentCompleted_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbFindTarget.DocumentCompleted
        ' DocumentCompleted also fires for each frame. Only the event whose Url matches the
        ' browser's own Url, the top-level page, is handled.
        If wbFindTarget.ReadyState = WebBrowserReadyState.Complete Then
            If e.Url.Equals(wbFindTarget.Url) = False Then
                Exit Sub
            End If
            FindContact_FindTarget_Process_HandleDocumentCompleted()
        End If
    End Sub
    Private Sub chkDontUpdateFindContact_FindTarget_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FindContact_FindTarget_Process_Fill()
    End Sub


    ''' <summary>
    ''' Unlike Process_Start, this does not reset the index or the arrays before loading links.
    ''' </summary>
    Sub FindContact_FindTarget_Logic_Handle()
        FindContact_FindTarget_Process_SetUpAtStart()
        If IsNothing(asLinks) = True Then
            Exit Sub
        End If
        FindContact_FindTarget_Process_Iterate()
    End Sub
    Sub FindContact_FindTarget_Logic_Init()
        FindContact_FindTarget_PageTimeLimit_Logic_Init()
        FindContact_FindTarget_Interface_wbFindTarget_Init()
    End Sub
    ''' <summary>
    ''' A full run: clears the previous form tables, counts all rows, then starts the first batch.
    ''' </summary>
    Sub FindContact_FindTarget_Process_Init()
        FindContact_FindTarget_Process_ResetAtInit()
        FindContact_FindTarget_Process_SetUpAtInit()
        FindContact_FindTarget_Process_Start()
    End Sub
    ''' <summary>
    ''' Also called by Iterate at the end of each batch. It stops once no 'New' rows remain. For
    ''' example, 25 'New' rows run as batches of 10, 10 and 5, then the 'Not-Found' rows are deleted
    ''' and "Done" is shown.
    ''' </summary>
    Sub FindContact_FindTarget_Process_Start()
        FindContact_FindTarget_Process_ResetAtStart()
        FindContact_FindTarget_Process_SetUpAtStart()
        ' A Nothing asLinks is taken as the sign that SetUpAtStart found no 'New' rows.
        If IsNothing(asLinks) = True Then
            FindContact_FindTarget_Process_Delete_NotFound()
            FindContact_Process_Fill()
            MsgBox("Done")
        Else
            FindContact_FindTarget_Process_Iterate()
        End If
    End Sub
    Sub FindContact_FindTarget_Process_ResetAtInit()
        ' Removes every row from both tables, whatever run produced them.
        sSql = "DELETE * FROM tblFindContactForm "
        Db_Data_Execute("Delete", sSql)
        sSql = "DELETE * FROM tblFindContactFormField "
        Db_Data_Execute("Delete", sSql)

        ' -1, so the first Iterate makes the grand index 0.
        iCurrentGrandIndexFindTarget = -1
    End Sub
    Sub FindContact_FindTarget_Process_ResetAtStart()
        ' The batch index restarts at -1 for every batch, while the grand index keeps counting
        ' across batches.
        iCurIndexFindTarget = -1
        Array_Clear(asLinks)
        Array_Clear(aiFindContactId)
    End Sub
    Sub FindContact_FindTarget_Process_SetUpAtInit()
        sSql = "SELECT iFindContactId FROM tblFindContact"
        Db_Data_Execute("Select", sSql)
        ' Counts every tblFindContact row, not only the 'New' ones.
        iGrandTotalFindTarget = mDb.dtQuery.Rows.Count
    End Sub
    Sub FindContact_FindTarget_Process_SetUpAtStart()
        ' Takes at most 10 rows per batch. Iterate marks each row 'Not-Found' before visiting it,
        ' so rows leave the 'New' set and the batches come to an end.
        sSql = "SELECT TOP 10 * FROM tblFindContact WHERE sUsedStatus = 'New'"
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim i As Integer
        For i = 0 To mDb.dtQuery.Rows.Count - 1
            Array_Add(asLinks, mDb.dtQuery.Rows(i)("sUrl"))
            ' Appending "" stores the id as text to fit the String array.
            Array_Add(aiFindContactId, mDb.dtQuery.Rows(i)("iFindContactId") & "")
        Next

    End Sub
    Sub FindContact_FindTarget_Process_AddRecord()
        Dim lFindContactForm As Long
        Dim sValue As String
        Dim i As Integer
        sSql = "INSERT INTO tblFindContactForm(iFindContactId,  sUrl, sFillFormType,sFormName, sSubmitFormType, sSubmitValue ) " _
             & "VALUES(" & aiFindContactId(iCurIndexFindTarget) & ",'" & Replace(sUrl, "'", "''") & "','" & Replace(sFillFormType, "'", "''") & "','" & Replace(sFormName, "'", "''") & "','" _
             & Replace(sSubmitFormType, "'", "''") & "','" & Replace(sSubmitValue, "'", "''") & "')"

        Db_Data_Execute("Insert", sSql)

        ' Must run right after the insert above, so that the field rows attach to the new form
        ' row.
        lFindContactForm = FindContact_Helper_GetNewFindContactFormId()
        If IsNothing(asField) = False Then
            ' Field name and value are taken from the same index i.
            For i = 0 To asField.Length - 1
                sValue = ""
                If IsNothing(sValue) = False Then
                    sValue = asFieldValue(i)
                End If
                sSql = "INSERT INTO tblFindContactFormField(iFindContactFormId,sFieldName,sFieldValue) " _
                     & "VALUES(" & lFindContactForm & ",'" & Replace(asField(i), "'", "''") & "','" & Replace(sValue, "'", "''") & "')"
                Db_Data_Execute("Insert", sSql)
            Next
        End If

    End Sub

    Sub FindContact_FindTarget_Process_Delete_NotFound()
        ' Deletes only 'Not-Found' rows; rows with any other status are kept.
        sSql = "DELETE * FROM tblFindContact WHERE sUsedStatus = 'Not-Found'"
        Db_Data_Execute("Delete", sSql)
    End Sub
    Sub FindContact_FindTarget_Process_InsertToTable(ByVal sTarget As String)
        Dim sBaseUrl As String
        Dim sTarget_Clean As String
        sTarget_Clean = Helper_Url_Clean(sTarget)
        ' The base url comes from the raw sTarget, while the cleaned value is what is stored in
        ' sTarget.
        sBaseUrl = Helper_Url_GetBaseUrl(sTarget)

        Dim sSql As String = "INSERT INTO tblFindTarget(sTarget,sBaseUrl,sUsedStatus1) " _
                           & "VALUES('" & Replace(sTarget_Clean, "'", "''") & "','" & Replace(sBaseUrl, "'", "''") & "','New')"

        Db_Data_Execute("Insert", sSql)
    End Sub

    Sub FindContact_FindTarget_Process_Iterate()
        Try
            iCurIndexFindTarget = iCurIndexFindTarget + 1
            If iCurIndexFindTarget < asLinks.Length Then
                ' The grand index counts across all batches; iCurIndexFindTarget counts within the
                ' current batch.
                iCurrentGrandIndexFindTarget += 1
                ' The row is marked before the page loads, so a site that never completes is not
                ' picked up again as 'New'.
                FindContact_FindTarget_Process_UpdateUsedStatus("Not-Found")
                sModeFindTarget = "FindTarget"
                FindContact_FindTarget_Process_UpdateProgress()
                ' The time limit starts before Navigate so that it covers the whole load.
                FindContact_FindTarget_PageTimeLimit_Process_Start()

                wbFindTarget.Navigate("http://" & asLinks(iCurIndexFindTarget))
            Else
                ' The batch is used up, so the next batch of up to 10 is loaded.
                FindContact_FindTarget_Process_Start()
            End If

        Catch ex As Exception

        End Try
    End Sub
    Sub FindContact_FindTarget_Process_Fill()
        FindContact_FindTarget_Data_Open()
        FindContact_Interface_dgFindContact_Fill()
        FindContact_Interface_lblRecordCountFindContact_Fill()
    End Sub
    ''' <summary>
    ''' Each completed page leads into the next navigation. The run is chained through
    ''' DocumentCompleted rather than driven by a loop.
    ''' </summary>
    Sub FindContact_FindTarget_Process_HandleDocumentCompleted()
        FindContact_FindTarget_Process_FindTarget()
        FindContact_FindTarget_Process_Iterate()
    End Sub
    Sub FindContact_FindTarget_PageTimeLimit_Logic_Init()
        ' Each page gets 10 s before the find-target run moves on.
        tmrPageTimeLimitFindTarget.Interval = 10 * 1000
    End Sub

    Sub FindContact_FindTarget_Process_UpdateUsedStatus(ByVal sUsedStatus As String)
        sSql = "UPDATE tblFindContact SET sUsedStatus = ? WHERE iFindContactId = ?"
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", sUsedStatus)
        cmCategory.Parameters.AddWithValue("?", CLng(aiFindContactId(iCurIndexFindTarget)))
        Db_Data_Execute("Update", sSql)
        cmCategory.Parameters.Clear()
    End Sub

    Sub FindContact_FindTarget_Process_UpdateProgress()
        ' Indices are zero-based, so 1 is added for display. The total counts every result row.
        lblKeywordIndex.Text = "Status: Finding Contact Form - " & _
        "Url " & iCurrentGrandIndexFindTarget + 1 & " Of " & iGrandTotalFindTarget & " " & _
            "(" & asLinks(iCurIndexFindTarget) & ")"
    End Sub

    Sub FindContact_FindTarget_PageTimeLimit_Process_Start()
        ' Stopped first, so a page that completed in time does not shorten the next page's limit.
        tmrPageTimeLimitFindTarget.Enabled = False
        tmrPageTimeLimitFindTarget.Enabled = True
    End Sub

    Private Sub tmrPageTimeLimitFindTarget_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPageTimeLimitFindTarget.Tick
        ' The page did not complete in time: its row stays 'Not-Found' and the run moves on.
        tmrPageTimeLimitFindTarget.Enabled = False
        FindContact_FindTarget_Process_Iterate()
    End Sub

    Sub FindContact_FindTarget_Data_Open()
        ' The run writes its statuses to tblFindContact, which the find contact grid shows.
        FindContact_Data_Open()
    End Sub

    ''' <summary>
    ''' The page's contact form is stored with its fields; a page without one keeps 'Not-Found'.
    ''' </summary>
    Sub FindContact_FindTarget_Process_FindTarget()
        Dim iForm As Integer = FindContact_FindTarget_Helper_GetContactFormIndex()
        If iForm = -1 Then
            Exit Sub
        End If
        FindContact_FindTarget_Process_SetForm(iForm)
        FindContact_FindTarget_Process_SetField(wbFindTarget.Document.Forms(iForm))
        FindContact_FindTarget_Process_AddRecord()
        FindContact_FindTarget_Process_UpdateUsedStatus("Found")
    End Sub

    ''' <summary>
    ''' Sets the submit type the fill form code compares: the form's name (or id) when it has one,
    ''' else the first form, else its action.
    ''' </summary>
    Sub FindContact_FindTarget_Process_SetForm(ByVal iForm As Integer)
        Dim oForm As HtmlElement = wbFindTarget.Document.Forms(iForm)
        sUrl = wbFindTarget.Url.ToString
        sFillFormType = "By Name"
        sFormName = oForm.Name & ""
        If sFormName = "" Then
            sFormName = oForm.Id & ""
        End If
        If sFormName <> "" Then
            sSubmitFormType = "By Form Name"
            sSubmitValue = sFormName
        ElseIf iForm = 0 Then
            sSubmitFormType = "By Form First"
            sSubmitValue = ""
        Else
            sSubmitFormType = "By Form Action"
            sSubmitValue = oForm.GetAttribute("action")
        End If
    End Sub

    ''' <summary>
    ''' Takes the form's named text boxes, lists and message boxes, each with the message value
    ''' its name suggests.
    ''' </summary>
    Sub FindContact_FindTarget_Process_SetField(ByVal oForm As HtmlElement)
        Array_Clear(asField)
        Array_Clear(asFieldValue)
        For Each sTag As String In New String() {"input", "select", "textarea"}
            For Each oField As HtmlElement In oForm.GetElementsByTagName(sTag)
                If oField.Name <> "" And (sTag <> "input" Or InStr("|text|email|tel|url||", "|" & LCase(oField.GetAttribute("type")) & "|") > 0) Then
                    Array_Add(asField, oField.Name)
                    Array_Add(asFieldValue, FindContact_FindTarget_Helper_GetFieldValue(sTag, oField.Name, oField.GetAttribute("value")))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The index of the first form holding a message box (search and newsletter forms have none),
    ''' or -1.
    ''' </summary>
    Function FindContact_FindTarget_Helper_GetContactFormIndex() As Integer
        Dim i As Integer
        For i = 0 To wbFindTarget.Document.Forms.Count - 1
            If wbFindTarget.Document.Forms(i).GetElementsByTagName("textarea").Count > 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The message value for a field: a message box takes the message; another field the value of
    ''' the first word its name holds (your_email gives [email]); else what the field holds.
    ''' </summary>
    Function FindContact_FindTarget_Helper_GetFieldValue(ByVal sTag As String, ByVal sName As String, ByVal sValue As String) As String
        Dim asWord() As String = {"mail", "phone", "tel", "last", "company", "subject", "address", "city", "state", "zip", "country", "url", "name"}
        Dim asValue() As String = {"[email]", "[phone]", "[phone]", "[last_name]", "[company]", "[subject]", "[address]", "[city]", "[state]", "[zip]", "[country]", "[url]", "[name]"}
        Dim i As Integer
        If sTag = "textarea" Then
            Return "[message]"
        End If
        For i = 0 To asWord.Length - 1
            If InStr(sName, asWord(i), CompareMethod.Text) > 0 Then
                Return asValue(i)
            End If
        Next
        Return sValue
    End Function

    Function FindContact_FindTarget_Helper_IsAContactPage(ByVal sUrl As String) As Boolean
        ' A contact page names itself in its address: contact.html, contactus.html, contact-us.php.
        Return InStr(sUrl, "contact", CompareMethod.Text) > 0
    End Function

    Sub FindContact_GetSER_Logic_Start()
        FindContact_GetSER_Process_Reset()
        FindContact_GetSER_Process_SetMode()
        FindContact_GetSER_Process_SetTotal()
        FindContact_GetSER_Process_SetKeywordList()
        FindContact_GetSER_Logic_Next_Keyword()
    End Sub

    Sub FindContact_GetSER_Process_SetMode()
        sGetSERMode = "Research"
        If FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Keyword" Then
            sKeywordSourceGetSER = "Input"
        ElseIf FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Keyword List" Then
            sKeywordSourceGetSER = "List"
        Else
            sKeywordSourceGetSER = "Selected"
        End If
    End Sub

    Sub FindContact_GetSER_Process_SetTotal()
        ' "Google & Yahoo & Bing" names three engines, "Google & Bing" two, each other choice one.
        iTotalSearchEngine = Split(FindContact_Interface_cmbValue2FindContact_Get(), "&").Length
        iTotalPage = Val(FindContact_Interface_cmbValue4FindContact_Get())
    End Sub

End Class
