' Keeps a contact list for the form: rows of tblContact for the current list and category are
' loaded into dtContact, shown in dgContact, and edited through the URL text box and the status
' combo. The SQL helpers read and write the database through Db_Data_Execute (whose result the
' code reads from the shared dtQuery) and Db_Data_Execute2 (which fills a table passed to it). A
' command combo supplies fixed command strings, and the Go button runs the action matched by exact
' text. Row selection is stored in the bSelected column, so select-all and per-row toggles change
' the database before any grid refresh.
Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by Contact_Contact_Helper_GetCurrentUrlId from the first cell of the grid's current row;
    ''' a DBNull cell leaves the previous value in place.
    ''' </summary>
    Dim lCurUrlId As Long
    ''' <summary>
    ''' Read by Contact_Command_Data_Open; while False the query is built without any ORDER BY or
    ''' URL filter, whatever command is chosen.
    ''' </summary>
    Dim bUrlOthersOrderMode As Boolean
    ''' <summary>
    ''' WithEvents is needed for the Handles clause on cmbCommandContactCommand_SelectedIndexChanged
    ''' below to bind.
    ''' </summary>
    Friend WithEvents cmbCommandContactCommand As System.Windows.Forms.ComboBox
    Friend WithEvents cmbValue1ContactCommand As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Fails with a message box when no contact list is chosen (iCurContactListId = -1) or when the
    ''' typed URL already exists in the current category; only the first failing check is reported.
    ''' </summary>
    Public Function Contact_Contact_Helper_IsValid() As Boolean
        Dim bValid As Boolean = True
        If iCurContactListId = -1 Then
            MsgBox("Url Type Id Not Defined")
            bValid = False
        Else
            ' A True result from the helper means the URL was found, so True here is a rejection.
            If Contact_Contact_Helper_IsUrlAvailable(Contact_Contact_Interface_txtUrlContactContact_Get) = True Then
                MsgBox("Url is Already Available")
                bValid = False
            End If
        End If
        Return bValid
    End Function
    ''' <summary>
    ''' Returns True when tblContact already holds this exact URL within the current category, so
    ''' despite the name True means "taken". Single quotes are doubled for the SQL literal, e.g.
    ''' o'neil.com is sent as 'o''neil.com'.
    ''' </summary>
    Public Function Contact_Contact_Helper_IsUrlAvailable(sUrl As String) As Boolean
        Dim bAvailable As Boolean = False
        Dim sSql As String
        sSql = "SELECT sUrl FROM tblContact" & _
                " WHERE sUrl = '" & Replace(sUrl, "'", "''") & "'" & _
                " AND iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        ' The rows come from the shared dtQuery, so this result is whatever Db_Data_Execute left
        ' there for this query.
        If dtQuery.Rows.Count > 0 Then bAvailable = True
        Return bAvailable
    End Function
    ''' <summary>
    ''' Like Contact_Contact_Helper_IsUrlAvailable but matches the URL across every category, and
    ''' reads a local table filled by Db_Data_Execute2 rather than the shared dtQuery.
    ''' </summary>
    Public Function Contact_Contact_Helper_IsUrlAvailable2(sUrl As String) As Boolean
        Dim bAvailable As Boolean = False
        Dim sSql2 As String
        Dim dtQuery2 As DataTable
        sSql2 = "SELECT sUrl FROM tblContact" & _
                " WHERE sUrl = '" & Replace(sUrl, "'", "''") & "'" & _
                " "
        dtQuery2 = New DataTable
        Db_Data_Execute2("Select", sSql2, dtQuery2)
        If dtQuery2.Rows.Count > 0 Then bAvailable = True
        Return bAvailable
    End Function
    ''' <summary>
    ''' Precondition: dgContact must have a current row, since CurrentRow is used without a Nothing
    ''' check.
    ''' </summary>
    Public Sub Contact_Contact_Helper_GetCurrentUrlId()
        If IsDBNull(dgContact.CurrentRow.Cells(0).Value) Then

        Else
            lCurUrlId = dgContact.CurrentRow.Cells(0).Value
        End If
    End Sub
    ''' <summary>
    ''' Loads every tblContact row of the current contact list into dtContact, which dgContact
    ''' displays once Contact_Contact_Interface_dgContact_Init has bound it; this assigns the shared
    ''' sSql, not a local.
    ''' </summary>
    Public Sub Contact_Contact_Data_Open()
        sSql = "SELECT *" & _
            " FROM tblContact" & _
            " WHERE iContactListId = " & iCurContactListId
        Db_Data_Execute2("Select", sSql, dtContact)
    End Sub
    ''' <summary>
    ''' Rebuilds the status combo from the distinct sUsedStatus values of the current category, e.g.
    ''' values Used, NULL, New give the items "", New, Used after sorting and skipping NULL.
    ''' </summary>
    Public Sub Contact_Contact_Helper_FillStatusUrlOption()
        Dim sSql As String
        Contact_Contact_Interface_cmbStatusContactContact_Clear()
        sSql = "SELECT DISTINCT sUsedStatus" & _
            " FROM tblContact" & _
            " WHERE iCategoryId = " & iCurCategoryId & _
            " ORDER BY sUsedStatus" & _
            " "
        Db_Data_Execute("Select", sSql)

        ' The blank first item lets the user pick no status.
        Contact_Contact_Interface_cmbStatusContactContact_Add("")
        Dim i As Integer
        For i = 0 To dtQuery.Rows.Count - 1
            ' DBNull rows are skipped because a DBNull value cannot be added as a status string.
            If Not IsNothing(dtQuery.Rows(i)("sUsedStatus")) And Not IsDBNull(dtQuery.Rows(i)("sUsedStatus")) Then
                Contact_Contact_Interface_cmbStatusContactContact_Add(dtQuery.Rows(i)("sUsedStatus"))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns True in every case; the count query runs but its rows do not change bValid.
    ''' </summary>
    Public Function Contact_Contact_AdminMode_Helper_IsKeywordValid() As Boolean
        Dim bValid As Boolean = True
        sSql = "SELECT Count(iContactId) AS UrlCount FROM tblContact "
        Db_Data_Execute("Select", sSql)
        If dtQuery.Rows.Count > 0 Then
        End If
        Return bValid
    End Function
    Public Sub Contact_Contact_Interface_cmbCommandContactContact_Add(sValue As String)
        cmbCommandContactContact.Items.Add(sValue)
    End Sub
    Public Sub Contact_Contact_Interface_cmbCommandContactContact_Fill(sValue As String)
        cmbCommandContactContact.Text = sValue
    End Sub
    ''' <summary>
    ''' Appends the command strings; it does not clear first, so calling it twice lists each entry
    ''' twice.
    ''' </summary>
    Public Sub Contact_Contact_Interface_cmbCommandContactContact_FillOption()
        Contact_Contact_Interface_cmbCommandContactContact_Add("Add")
        Contact_Contact_Interface_cmbCommandContactContact_Add("Update")
        Contact_Contact_Interface_cmbCommandContactContact_Add("Delete Result - Selected")
        Contact_Contact_Interface_cmbCommandContactContact_Add("Delete Result - All")
        Contact_Contact_Interface_cmbCommandContactContact_Add("Delete Result - Accepted")
        Contact_Contact_Interface_cmbCommandContactContact_Add("Delete Result - Rejected")
        Contact_Contact_Interface_cmbCommandContactContact_Add("Delete Result - Empty")
        Contact_Contact_Interface_cmbCommandContactContact_Add("Clear")
    End Sub
    Public Sub Contact_Contact_Interface_cmbCommandContactContact_Clear()
        cmbCommandContactContact.Items.Clear()
    End Sub
    ''' <summary>
    ''' Trimmed, so a typed trailing space does not affect comparisons by the caller.
    ''' </summary>
    Public Function Contact_Contact_Interface_cmbCommandContactContact_Get() As String
        Return cmbCommandContactContact.Text.Trim
    End Function
    Public Sub Contact_Contact_Interface_cmbStatusContactContact_Add(sValue As String)
        cmbStatusContactContact.Items.Add(sValue)
    End Sub
    Public Sub Contact_Contact_Interface_cmbStatusContactContact_Fill(sValue As String)
        cmbStatusContactContact.Text = sValue
    End Sub
    Public Sub Contact_Contact_Interface_cmbStatusContactContact_Clear()
        cmbStatusContactContact.Items.Clear()
    End Sub
    Public Function Contact_Contact_Interface_cmbStatusContactContact_Get() As String
        Return cmbStatusContactContact.Text.Trim
    End Function
    ''' <summary>
    ''' Must run after dtContact holds the tblContact columns, because each column is looked up by
    ''' name and a missing name leaves nothing to set the property on.
    ''' </summary>
    Public Sub Contact_Contact_Interface_dgContact_Init()
        dgContact.DataSource = dtContact
        dgContact.Columns("iContactListId").Visible = False
        dgContact.Columns("iCategoryId").Visible = False
        dgContact.Columns("iContactId").Visible = False
        dgContact.Columns("sUsedStatus").Visible = False
        dgContact.Columns("oUsedStatusDate").Visible = False
        dgContact.Columns("iAlexa").Visible = False
        dgContact.Columns("dAlexaUpdated").Visible = False
        dgContact.Columns("sKeyword").Width = 150
        dgContact.Columns("sUrl").Width = 400
        dgContact.Columns("bSelected").Width = 50
        dgContact.Columns("bSelected").HeaderText = "Selected"
        dgContact.Columns("sKeyword").HeaderText = "Keyword"
        dgContact.Columns("sSearchEngine").HeaderText = "Search Engine"
        dgContact.Columns("sUrl").HeaderText = "Url"
        dgContact.Columns("iPage").HeaderText = "Page"
        dgContact.Columns("sUsedStatus").HeaderText = "Status"
        dgContact.Columns("iAlexa").HeaderText = "Alexa"
        dgContact.Columns("dAlexaUpdated").HeaderText = "Last Updated"
    End Sub
    Public Sub Contact_Contact_Interface_dgContact_Fill()
        dgContact.Refresh()
    End Sub
    ''' <summary>
    ''' Copies the current grid row into the edit controls; after the clear, a DBNull URL or status
    ''' cell leaves that control as Contact_Contact_Process_Clear left it.
    ''' </summary>
    Public Sub Contact_Contact_Interface_dgContact_FillFromGrid()
        If IsNothing(dgContact.CurrentRow) Then Exit Sub
        Contact_Contact_Process_Clear()
        If Not IsDBNull(dgContact.CurrentRow.Cells("sUrl").Value) Then
            Contact_Contact_Interface_txtUrlContactContact_Fill(dgContact.CurrentRow.Cells("sUrl").Value)
        End If
        If Not IsDBNull(dgContact.CurrentRow.Cells("sUsedStatus").Value) Then
            Contact_Contact_Interface_cmbStatusContactContact_Fill(dgContact.CurrentRow.Cells("sUsedStatus").Value)
        End If
    End Sub
    ''' <summary>
    ''' Precondition: a current row must exist; unlike
    ''' Contact_Contact_Interface_dgContact_FillFromGrid this does not check for Nothing.
    ''' </summary>
    Public Function Contact_Contact_Interface_dgContact_GetCurrentUrl() As String
        Return dgContact.CurrentRow.Cells("sUrl").Value
    End Function
    Public Sub Contact_Contact_RecordCount_lblRecordCountContact_Command_Fill()
        ' Counts rows in dtContact, not visible grid rows, e.g. 12 rows give "12 Record(s) ".
        lblRecordCountContact.Text = dtContact.Rows.Count & " Record(s) "
    End Sub
    Public Sub Contact_Contact_Interface_txtUrlContactContact_Fill(sValue As String)
        txtUrlContactContact.Text = sValue
    End Sub
    Public Function Contact_Contact_Interface_txtUrlContactContact_Get() As String
        Return txtUrlContactContact.Text.Trim
    End Function
    ''' <summary>
    ''' The database update runs before Contact_Contact_Process_Fill so the reloaded rows already
    ''' carry the new bSelected value.
    ''' </summary>
    Private Sub chkAllContact_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllContact.CheckedChanged
        Contact_Contact_Process_SelectAll(Contact_Contact_Interface_chkAllContact_Get)
        Contact_Contact_Process_Fill()
    End Sub
    ''' <summary>
    ''' Sets bSelected on every row of the current contact list; a Boolean concatenated into the
    ''' string becomes True or False, giving e.g. "SET bSelected = True".
    ''' </summary>
    Public Sub Contact_Contact_Process_SelectAll(bSelected As Boolean)
        sSql = "UPDATE tblContact" & _
            " SET bSelected = " & bSelected & _
            " WHERE iContactListId = " & iCurContactListId
        Db_Data_Execute("Update", sSql)
    End Sub
    Public Sub Contact_Contact_Interface_chkAllContact_Fill(bValue As Boolean)
        chkAllContact.Checked = bValue
    End Sub
    ''' <summary>
    ''' CheckState converts to Boolean by value: Unchecked (0) gives False, while Checked (1) and
    ''' Indeterminate (2) both give True.
    ''' </summary>
    Public Function Contact_Contact_Interface_chkAllContact_Get() As Boolean
        Return chkAllContact.CheckState
    End Function
    Public Sub UrlList_Main_Process_FillNote()
        Select Case Contact_Command_Interface_cmbCommandContactCommand_Get()
            Case "Get Alexa"
                Exit Sub
            Case "Move Result - Selected", "Move - Alexa - -1", "Move - Alexa - >=", "Move - Alexa - <="

            Case "Navigate - Base Url", "Navigate - Url"

        End Select
    End Sub
    ''' <summary>
    ''' Prepares the option controls for the chosen command as soon as it is picked, before the Go
    ''' button runs it.
    ''' </summary>
    Private Sub cmbCommandContactCommand_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCommandContactCommand.SelectedIndexChanged
        Select Case Contact_Command_Interface_cmbCommandContactCommand_Get()
            Case "Move Result - Selected"
                Contact_Command_Move_Process_FillContactList()
            Case "Select"
                Contact_Command_Select_Process_FillOpt()
            Case "Move Result - Selected", "Move - Alexa - >=", "Move - Alexa - <="
                Contact_Command_Move_Process_FillOpt()
        End Select
        UrlList_Main_Process_FillNote()
    End Sub
    ''' <summary>
    ''' Runs the command whose text exactly matches the combo; an empty combo shows a warning, and
    ''' text matching no Case, such as the dashed separator entry, does nothing.
    ''' </summary>
    Private Sub btnGoContactCommand_Click(sender As Object, e As EventArgs) Handles btnGoContactCommand.Click
        Select Case Contact_Command_Interface_cmbCommandContactCommand_Get()
            Case ""
                MsgBox("Empty Command")
            Case "Get Alexa"
                Contact_Command_GetAlexa_Logic_Start()
            Case "Move - Alexa - -1", "Move - Alexa - >=", "Move - Alexa - <="
                Contact_Command_Move_Logic_Start()
            Case "Navigate - Base Url", "Navigate - Url"
                Contact_Command_OpenUrlInBrowser_Logic_OpenUrlInBrowser()
            Case "Others - Reduce Selected To Root Url"
                Contact_Command_GetRootUrl_Logic_Do()
            Case "Select"
                Contact_Command_Select_Logic_Select()
            Case "Send Result To Output - New", "Send Result To Output - Add"
                Contact_Command_Output_Logic_Output()
            Case "Open In Browser - Url", "Open In Browser - Base"
                Contact_Command_View_Logic_View()
            Case "Order - Alexa - Asc", "Order - Alexa - Desc", "Order - Alphabet - Asc", "Order - Alphabet - Desc", "Filter", "Filter Result - Not In Url"
                Contact_Command_Order_Logic_Order()
            Case "Move Result - Selected"
                Contact_Command_Move_Logic_Move()
            Case "Delete Duplicate"
                Contact_Command_DeleteDuplicate_Logic_DeleteDuplicate()
            Case "Select"
                Contact_Command_Select_Logic_Select()
            Case "Send Result To Output - New", "Send Result To Output - Add"
                Contact_Command_Output_Logic_Output()
            Case "Open In Browser - Url", "Open In Browser - Base Then"
                Contact_Command_View_Logic_View()
            Case "Order - Alexa - Asc", "Order - Alexa - Desc", "Order - Alphabet - Asc", "Order - Alphabet - Desc", "Filter", "Filter Result - Not In Url"
                Contact_Command_Order_Logic_Order()
            Case "Move Result - Selected"
                Contact_Command_Move_Logic_Move()
            Case "Delete Duplicate"
                Contact_Command_DeleteDuplicate_Logic_DeleteDuplicate()
            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Fills the command combo with its fixed options; call it once, since the fill does not clear
    ''' existing items.
    ''' </summary>
    Public Sub Contact_Command_Process_Init()
        Contact_Command_Interface_cmbCommandContact_FillOption()
    End Sub
    ''' <summary>
    ''' Reloads dtContact for the current category and contact list, adding either one sort or one
    ''' URL filter from the command combo while bUrlOthersOrderMode is True. Only one Case applies,
    ''' so an ORDER BY is never followed by a further AND condition.
    ''' </summary>
    Public Sub Contact_Command_Data_Open()
        Dim sSql As String
        dtContact.Clear()
        sSql = "SELECT *" & _
            " FROM tblContact" & _
            " WHERE iCategoryId = " & iCurCategoryId & _
            " AND iContactListId = " & iCurContactListId

        If bUrlOthersOrderMode = True Then
            Select Case Contact_Command_Interface_cmbCommandContactCommand_Get()
                Case "Order - Alexa - Asc"
                    sSql = sSql & " ORDER BY iAlexa"
                Case "Order - Alexa - Desc"
                    sSql = sSql & " ORDER BY iAlexa DESC"
                Case "Order - Alphabet - Asc"
                    sSql = sSql & " ORDER BY sUrl"
                Case "Order - Alphabet - Desc"
                    sSql = sSql & " ORDER BY sUrl DESC"
                Case "Filter"
                    ' The combo text becomes a contains match with quotes doubled, e.g. ab'c gives
                    ' AND sUrl LIKE '%ab''c%'.
                    sSql = sSql & " AND sUrl LIKE '%" & Replace(Contact_Command_Interface_cmbValue1ContactCommand_Get, "'", "''") & "%' "
                Case "Filter Result - Not In Url"
                    ' Keeps only URLs that do not contain the typed text.
                    sSql = sSql & " AND sUrl NOT LIKE '%" & Replace(Contact_Command_Interface_cmbValue1ContactCommand_Get, "'", "''") & "%' "
            End Select
        End If

        dtContact.Clear()
        ' The query runs through cmCategory and daCategory, and Fill appends the result to the
        ' just-cleared dtContact.
        cmCategory.CommandText = sSql
        daCategory.SelectCommand = cmCategory
        daCategory.SelectCommand.ExecuteNonQuery()
        daCategory.Fill(dtContact)
    End Sub
    Public Sub Contact_Command_Interface_cmbCommandContact_Add(sValue As String)
        cmbCommandContactContact.Items.Add(sValue)
    End Sub
    Public Sub Contact_Command_Interface_cmbCommandContact_Fill(sValue As String)
        cmbCommandContactContact.Text = sValue
    End Sub
    ''' <summary>
    ''' The dashed entry can be selected but matches no command in btnGoContactCommand_Click, so
    ''' choosing it and pressing Go has no effect.
    ''' </summary>
    Public Sub Contact_Command_Interface_cmbCommandContact_FillOption()
        Contact_Command_Interface_cmbCommandContactCommand_Add("Get Alexa")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Move Result - Selected")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Move - Alexa - -1")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Move - Alexa - >=")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Move - Alexa - <=")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Navigate - Base Url")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Navigate - Url")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Others - Reduce Selected To Root Url")
        Contact_Command_Interface_cmbCommandContactCommand_Add("-------------------------------------")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Select")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Send Result To Output - New")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Send Result To Output - Add")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Open In Browser - Url")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Open In Browser - Base")

        Contact_Command_Interface_cmbCommandContactCommand_Add("Order - Alexa - Asc")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Order - Alexa - Desc")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Order - Alphabet - Asc")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Order - Alphabet - Desc")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Filter")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Filter Result - Not In Url")

        Contact_Command_Interface_cmbCommandContactCommand_Add("Move Result - Selected")

        Contact_Command_Interface_cmbCommandContactCommand_Add("Delete Duplicate")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Select")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Send Result To Output - New")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Send Result To Output - Add")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Order - Alexa - Asc")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Order - Alexa - Desc")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Order - Alphabet - Asc")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Order - Alphabet - Desc")

        Contact_Command_Interface_cmbCommandContactCommand_Add("Move Result - Selected")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Filter")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Filter Result - Not In Url")
        Contact_Command_Interface_cmbCommandContactCommand_Add("Delete Duplicate")
    End Sub
    Public Function Contact_Command_Interface_cmbCommandContact_Get() As String
        Return cmbCommandContactContact.Text
    End Function
    Public Sub Contact_Command_Interface_cmbCommandContact_Clear()
        cmbCommandContactContact.Items.Clear()
    End Sub
    Public Sub Contact_Command_Interface_cmbCommandContactCommand_Add(sValue As String)
        cmbCommandContactCommand.Items.Add(sValue)
    End Sub
    Public Sub Contact_Command_Interface_cmbCommandContactCommand_Fill(sValue As String)
        cmbCommandContactCommand.Text = sValue
    End Sub
    ''' <summary>
    ''' Not trimmed, so the Select Case tests in the handlers compare the exact text; a trailing
    ''' space makes a typed command match nothing.
    ''' </summary>
    Public Function Contact_Command_Interface_cmbCommandContactCommand_Get() As String
        Return cmbCommandContactCommand.Text
    End Function
    Public Sub Contact_Command_Interface_cmbCommandContactCommand_Clear()
        cmbCommandContactCommand.Items.Clear()
    End Sub
    Public Sub Contact_Command_Interface_cmbValue1ContactCommand_Add(sValue As String)
        cmbValue1ContactCommand.Items.Add(sValue)
    End Sub
    Public Sub Contact_Command_Interface_cmbValue1ContactCommand_Fill(sValue As String)
        cmbValue1ContactCommand.Text = sValue
    End Sub
    ''' <summary>
    ''' Also untrimmed, so spaces typed around a filter value become part of the LIKE pattern in
    ''' Contact_Command_Data_Open.
    ''' </summary>
    Public Function Contact_Command_Interface_cmbValue1ContactCommand_Get() As String
        Return cmbValue1ContactCommand.Text
    End Function
    Public Sub Contact_Command_Interface_cmbValue1ContactCommand_Clear()
        cmbValue1ContactCommand.Items.Clear()
    End Sub
    ''' <summary>
    ''' The list refresh runs after the Alexa process so the refreshed data reflects its results.
    ''' </summary>
    Public Sub Contact_Command_GetAlexa_Logic_Start()
        Contact_Command_GetAlexa_Process_Start()
        Contact_List_Process_Fill()
    End Sub
    ''' <summary>
    ''' Flips bSelected of the grid's current row in the database, e.g. True on iContactId 42 gives
    ''' "UPDATE tblContact SET bSelected = False WHERE iContactId = 42". A DBNull flag leaves the
    ''' row untouched, and this method does not reload dtContact itself.
    ''' </summary>
    Public Sub Contact_Command_SelectRecord_Process_Start()
        Dim bToggle As Boolean
        Dim sSql As String
        If IsDBNull(dgContact.CurrentRow.Cells("bSelected").Value) Then
        Else
            If dgContact.CurrentRow.Cells("bSelected").Value = True Then bToggle = False Else bToggle = True
            sSql = "UPDATE tblContact SET bSelected = " & bToggle & _
                " WHERE iContactId = " & dgContact.CurrentRow.Cells("iContactId").Value
            Db_Data_Execute("Update", sSql)
        End If
    End Sub
End Class
