' Drives the Find Contact tab of the form, where search results sit in the dgFindContact grid and
' a command combo chooses what to do with them. The Go button compares the combo's exact text
' against fixed strings and then deletes checked rows, copies checked urls into a contact list, or
' opens a row's url in the default browser. List and label helpers run queries through
' Db_Data_Execute and read the rows back from mDb.dtQuery. Google and Yahoo resolution follow the
' same cycle: Start gathers matching links from the wbGetSER page, Iterate navigates to the next
' one, and HandleDocumentCompleted records where the browser landed and calls Iterate again until
' the list runs out. The view commands keep lIndexView so the Next button can step down the grid.
Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the iFindContactId of the row last clicked in dgFindContact, read from the current
    ''' row's cell at that moment.
    ''' </summary>
    Private lCurFindContactId As Long

    ''' <summary>
    ''' Both names are String arrays. Start fills the unresolved array with the page links to visit.
    ''' Each HandleDocumentCompleted call appends to the resolved array the url wbGetSER actually
    ''' ended on.
    ''' </summary>
    Private asUrlUnresolvedResolveGoogle(), asUrlResolvedResolveGoogle() As String
    ''' <summary>
    ''' Position in asUrlUnresolvedResolveGoogle. Start sets it to -1 because Iterate increments
    ''' before it reads. With 3 links, the first three Iterate calls navigate to items 0, 1 and 2,
    ''' and the fourth reaches 3 and ends the run.
    ''' </summary>
    Private iIndexResolveGoogle As Long
    ''' <summary>
    ''' Yahoo counterparts of the Google arrays, filled and consumed the same way by the
    ''' ResolveYahoo routines.
    ''' </summary>
    Private asUrlUnresolvedResolveYahoo(), asUrlResolvedResolveYahoo() As String
    Private iIndexResolveYahoo As Long
    ''' <summary>
    ''' Grid row index of the url opened last. The view commands set it from the current row, and
    ''' btnViewNext_Click moves it down one row per click.
    ''' </summary>
    Private lIndexView As Long

#Region "UI Implementations"

#Region "lblNote1FindContact"

    ''' <summary>
    ''' Puts a prompt on each of the four note labels for the selected find command, and "-" marks
    ''' an input the command does not use. Matching is by exact string, so an option renamed in the
    ''' combo must be renamed here too. Text that matches no branch leaves the labels showing the
    ''' previous prompts.
    ''' </summary>
    Public Sub GetUrls_Research_Process_FillNote()
        If FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Keyword" Then
            GetUrls_Research_Interface_lblNote1GetFindContact_Fill("[Enter Keyword]")
            GetUrls_Research_Interface_lblNote2GetFindContact_Fill("[Select Search Engines]")
            GetUrls_Research_Interface_lblNote3GetFindContact_Fill("[Select Country]")
            GetUrls_Research_Interface_lblNote4GetFindContact_Fill("[Select No Of Pages]")

        ElseIf FindContact_Interface_CmbCommandFindContact_Get() = "Get Search Engine Result - By Keyword List" Then
            GetUrls_Research_Interface_lblNote1GetFindContact_Fill("-")
            GetUrls_Research_Interface_lblNote2GetFindContact_Fill("[Select Search Engines]")
            GetUrls_Research_Interface_lblNote3GetFindContact_Fill("[Select Country]")
            GetUrls_Research_Interface_lblNote4GetFindContact_Fill("[Select No Of Pages]")

        ElseIf FindContact_Interface_CmbCommandFindContact_Get() = "Scrape - Get Link Value" _
        Or FindContact_Interface_CmbCommandFindContact_Get() = "Scrape - Get Link Text" Then
            GetUrls_Research_Interface_lblNote1GetFindContact_Fill("[Enter Target Url]")
            GetUrls_Research_Interface_lblNote2GetFindContact_Fill("[Enter Expression To Include]")
            GetUrls_Research_Interface_lblNote3GetFindContact_Fill("-")
            GetUrls_Research_Interface_lblNote4GetFindContact_Fill("-")

        ElseIf FindContact_Interface_CmbCommandFindContact_Get() = "Scrape - Get Link Value - Exclude" _
        Or FindContact_Interface_CmbCommandFindContact_Get() = "Scrape - Get Link Text - Exclude" Then
            GetUrls_Research_Interface_lblNote1GetFindContact_Fill("[Enter Target Url]")
            GetUrls_Research_Interface_lblNote2GetFindContact_Fill("[Enter Expression To Exclude]")
            GetUrls_Research_Interface_lblNote3GetFindContact_Fill("-")
            GetUrls_Research_Interface_lblNote4GetFindContact_Fill("-")

        ElseIf FindContact_Interface_CmbCommandFindContact_Get() = "Verify" Then
            GetUrls_Research_Interface_lblNote1GetFindContact_Fill("-")
            GetUrls_Research_Interface_lblNote2GetFindContact_Fill("-")
            GetUrls_Research_Interface_lblNote3GetFindContact_Fill("-")
            GetUrls_Research_Interface_lblNote4GetFindContact_Fill("-")

        ElseIf FindContact_Interface_CmbCommandFindContact_Get() = "Add To 3. Url List" Then
            GetUrls_Research_Interface_lblNote1GetFindContact_Fill("[Select Target Url List]")
            GetUrls_Research_Interface_lblNote2GetFindContact_Fill("-")
            GetUrls_Research_Interface_lblNote3GetFindContact_Fill("-")
            GetUrls_Research_Interface_lblNote4GetFindContact_Fill("-")
        End If
    End Sub

    ''' <summary>
    ''' Writes to lblInstruction1FindContact, while the other three fill helpers write to lblNote
    ''' controls.
    ''' </summary>
    Public Sub GetUrls_Research_Interface_lblNote1GetFindContact_Fill(ByVal sValue As String)
        lblInstruction1FindContact.Text = sValue
    End Sub

#End Region

#Region "lblNote2GetFindContact"

    Public Sub GetUrls_Research_Interface_lblNote2GetFindContact_Fill(ByVal sValue As String)
        lblNote2GetFindContact.Text = sValue
    End Sub

#End Region

#Region "lblNote3GetFindContact"

    Public Sub GetUrls_Research_Interface_lblNote3GetFindContact_Fill(ByVal sValue As String)
        lblNote3GetFindContact.Text = sValue
    End Sub

#End Region

#Region "lblNote4GetFindContact"

    Public Sub GetUrls_Research_Interface_lblNote4GetFindContact_Fill(ByVal sValue As String)
        lblNote4GetFindContact.Text = sValue
    End Sub

#End Region

#Region "chkStopUpdating"

    Private Sub chkStopUpdating_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

#End Region

#Region "cmbListBy"

    ''' <summary>
    ''' Changing the listing choice reloads the grid at once, with no separate button press.
    ''' </summary>
    Private Sub cmbListBy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        FindContact_Process_Fill()
    End Sub

#End Region

#Region "chkAll"

    Public Sub FindContactAll_Interface_chkAll_Fill(ByVal bValue As Boolean)

    End Sub

    Public Function FindContactAll_Interface_chkAll_Get() As Boolean

    End Function

    ''' <summary>
    ''' Sets chkAllFindContact to the given value.
    ''' </summary>
    Public Sub FindContact_Scrape_Interface_chkAllResearch_Fill(ByVal bValue As Boolean)
        chkAllFindContact.Checked = bValue
    End Sub

    Public Function FindContact_Scrape_Interface_chkAllResearch_Get() As Boolean
    End Function

#End Region

#Region "cmbCommandFindContactCommand"

    ''' <summary>
    ''' Appends without checking for duplicates, so adding the same text twice shows it twice in the
    ''' list.
    ''' </summary>
    Public Sub FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add(ByVal sValue As String)
        cmbCommandFindContactCommand.Items.Add(sValue)
    End Sub

    Public Sub FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Fill(ByVal sValue As String)
        cmbCommandFindContactCommand.Text = sValue
    End Sub

    ''' <summary>
    ''' These ten texts are the strings that btnGoFindContactCommand_Click_1 and
    ''' FindContact_Command_Custom_Process_Set compare against, so any wording change has to match
    ''' there. The order of the Add calls is the order shown in the list.
    ''' </summary>
    Public Sub FindContact_Command_Command_Interface_cmbCommandFindContactCommand_FillOption()
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("Delete Result - Selected")
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("List Result - By Url")
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("List Result - By Keyword")
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("List Result - By Search Engine")
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("Move Result To Contact List - All")
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("Move Result To Contact List - Selected")
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("Send Result To Output - New")
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("Send Result To Output - Add")
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("Open In Browser - Base")
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Add("Open In Browser - Url")
    End Sub

    ''' <summary>
    ''' Returns the text untrimmed, so the comparisons elsewhere need an exact match, spaces
    ''' included.
    ''' </summary>
    Public Function FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() As String
        Return cmbCommandFindContactCommand.Text
    End Function

    Public Sub FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Clear()
        cmbCommandFindContactCommand.Items.Clear()
    End Sub

#End Region

#Region "cmbValue1FindContactCommand"

    Public Sub FindContact_Command_Interface_cmbValue1FindContactCommand_Add(ByVal sValue As String)
        cmbValue1FindContactCommand.Items.Add(sValue)
    End Sub

    ''' <summary>
    ''' Clears the items before loading so that repeated calls do not pile up duplicate names. The
    ''' query sorts the contact list names alphabetically, and with zero rows the combo stays empty.
    ''' </summary>
    Public Sub FindContact_Command_Process_FillOptionMove()
        FindContact_Command_Interface_cmbValue1FindContactCommand_Clear()
        Dim s As String = "SELECT sContactListName FROM tblContactList ORDER BY sContactListName"
        Db_Data_Execute("Select", s)
        If mDb.dtQuery.Rows.Count > 0 Then
            For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
                FindContact_Command_Interface_cmbValue1FindContactCommand_Add(mDb.dtQuery.Rows(i).Item("sContactListName").ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs the same query as FindContact_Command_Process_FillOptionMove. It is the one used when a
    ''' Move command is picked in the command combo.
    ''' </summary>
    Public Sub FindContact_Command_Interface_cmbValue1FindContactCommand_FillContactListOption()
        FindContact_Command_Interface_cmbValue1FindContactCommand_Clear()
        Dim s As String = "SELECT sContactListName FROM tblContactList ORDER BY sContactListName"
        Db_Data_Execute("Select", s)
        If mDb.dtQuery.Rows.Count > 0 Then
            For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
                FindContact_Command_Interface_cmbValue1FindContactCommand_Add(mDb.dtQuery.Rows(i).Item("sContactListName").ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same clear-then-load pattern, taking names from tblKeywordList.
    ''' </summary>
    Public Sub FindContact_Command_Interface_cmbValue1FindContactCommand_FillKeywordListOption()
        FindContact_Command_Interface_cmbValue1FindContactCommand_Clear()
        Dim s As String = "SELECT sKeywordListName FROM tblKeywordList ORDER BY sKeywordListName"
        Db_Data_Execute("Select", s)
        If mDb.dtQuery.Rows.Count > 0 Then
            For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
                FindContact_Command_Interface_cmbValue1FindContactCommand_Add(mDb.dtQuery.Rows(i).Item("sKeywordListName").ToString)
            Next
        End If
    End Sub

    Public Sub FindContact_Command_Interface_cmbValue1FindContactCommand_Fill(ByVal sValue As String)
        cmbValue1FindContactCommand.Text = sValue
    End Sub

    ''' <summary>
    ''' Trims the text, so a name typed with leading or trailing spaces still matches the stored
    ''' list name.
    ''' </summary>
    Public Function FindContact_Command_Interface_cmbValue1FindContactCommand_Get() As String
        Return cmbValue1FindContactCommand.Text.Trim
    End Function

    Public Sub FindContact_Command_Interface_cmbValue1FindContactCommand_Clear()
        cmbValue1FindContactCommand.Items.Clear()
    End Sub

#End Region

#Region "lblInstructionFindContactCommand"

    Public Sub FindContact_Command_Interface_lblInstructionFindContactCommand_SetVisible(ByVal bValue As Boolean)
        lblInstructionFindContactCommand.Visible = bValue
    End Sub

    Public Sub FindContact_Command_Interface_lblInstructionFindContactCommand_Fill(ByVal sValue As String)
        lblInstructionFindContactCommand.Text = sValue
    End Sub

#End Region

#End Region

#Region "UI Implementation"

#Region "Grid"
    Private Sub dgFindContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Stores the clicked row's index and id before FindContact_Process_FillFromGrid runs. A
        ' grid with no current row has nothing to store.
        If dgFindContact.CurrentRow Is Nothing Then Exit Sub
        ' lCurRow is form-level state. btnDeleteFindContact_Click later resets it to 0.
        lCurRow = dgFindContact.CurrentRow.Index
        ' Reads the id from the iFindContactId cell of the clicked row, so that column must exist
        ' in the grid.
        lCurFindContactId = dgFindContact.CurrentRow.Cells("iFindContactId").Value
        FindContact_Process_FillFromGrid()
    End Sub
#End Region

#Region "btnUpdateAndAdd"

    ''' <summary>
    ''' Runs the same steps as btnUpdateFindContact_Click, then reloads the grid once more after
    ''' FindContact_Process_Clear.
    ''' </summary>
    Private Sub btnUpdateAndAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sModeFindContact = "All"
        FindContact_Process_Update("Auto")
        FindContact_Process_Fill()
        FindContact_Interface_dgFindContact_ScrollToRow()
        FindContact_Process_Clear()
        FindContact_Process_Fill()

    End Sub

#End Region

#Region "btnUpdateFindContact"

    ''' <summary>
    ''' Sets sModeFindContact to "All" before updating, so later fills use that mode. It then
    ''' reloads the grid and scrolls before clearing the inputs.
    ''' </summary>
    Private Sub btnUpdateFindContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sModeFindContact = "All"
        FindContact_Process_Update("Auto")
        FindContact_Process_Fill()
        FindContact_Interface_dgFindContact_ScrollToRow()
        FindContact_Process_Clear()
    End Sub

    ''' <summary>
    ''' Resets lCurRow to 0 after the reload, because the deleted rows shift the indexes and the
    ''' stored index may no longer point at the same record.
    ''' </summary>
    Private Sub btnDeleteFindContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FindContact_Process_Delete()
        FindContact_Process_Fill()
        lCurRow = 0
        FindContact_Interface_dgFindContact_ScrollToRow()
    End Sub

#End Region

#End Region

#Region "Logic"

#Region "Process"

#Region "Grid"
    Public Sub FindContact_Process_FillFromGrid()
    End Sub
#End Region

#Region "Update"
    Public Sub FindContact_Process_Update(ByVal sMode As String)
        Dim sSql As String

        If sMode = "Auto" Then
            sSql &= ",bSelected = True"
        End If

        Db_Data_Execute("Update", sSql)
    End Sub
#End Region

#Region "Delete"

    ''' <summary>
    ''' Sends one DELETE per row whose bSelected cell is True. The grid is not reloaded inside the
    ''' loop, so row indexes stay fixed while it runs. Callers reload it afterwards.
    ''' </summary>
    Public Sub FindContact_Process_Delete()
        Dim sSql As String
        For i As Integer = 0 To dgFindContact.Rows.Count - 1
            If dgFindContact.Rows(i).Cells("bSelected").Value = True Then
                sSql = "DELETE FROM tblFindContact WHERE iFindContactId = " & dgFindContact.Rows(i).Cells("iFindContactId").Value
                Db_Data_Execute("Delete", sSql)
            End If
        Next
    End Sub

#End Region

#End Region

#Region "Move"

    Public Sub FindContact_Move_Logic_Move()
        If sAccountType = "Trial-Off" Then
        End If

        FindContact_Move_Process_Move()
    End Sub

    ''' <summary>
    ''' Clears the form inputs, then lists in cmbValue1FindContact the contact lists that belong to
    ''' the current category iCurCategoryId. With zero rows the loop body never runs.
    ''' </summary>
    Public Sub FindContact_Move_Process_Fill()
        FindContact_Process_Clear()
        sSql = "SELECT sContactListName FROM tblContactList WHERE iCategoryId = " & iCurCategoryId & " ORDER BY sContactListName "
        Db_Data_Execute("Select", sSql)
        For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
            FindContact_Interface_cmbValue1FindContact_Add(mDb.dtQuery.Rows(i).Item("sContactListName"))
        Next
    End Sub

    ''' <summary>
    ''' Turns the category name chosen in cmbValue1FindContact into iTargetCategoryId. It then
    ''' refills cmbValue2FindContact with that category's contact lists.
    ''' </summary>
    Public Sub FindContact_Move_Logic_HandleCategorySelect()
        iTargetCategoryId = Category_Helper_GetCategoryIdFromName(FindContact_Interface_cmbValue1FindContact_Get)
        FindContact_Move_Process_FillContactList()
    End Sub

    Public Sub FindContact_Move_Process_FillContactList()
        FindContact_Interface_cmbValue2FindContact_Clear()
        Dim s As String = "SELECT sContactListName FROM tblContactList WHERE iCategoryId = " & iTargetCategoryId & " ORDER BY sContactListName"
        Db_Data_Execute("Select", s)
        For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
            FindContact_Interface_cmbValue2FindContact_Add(mDb.dtQuery.Rows(i).Item("sContactListName"))
        Next
    End Sub

    ''' <summary>
    ''' Order matters here. FindContact_Move_Process_Set must fix iTargetContactListId before
    ''' FindContact_Move_Process_DoMove writes rows with it. The final refill makes a newly created
    ''' list appear in the contact list combo.
    ''' </summary>
    Public Sub FindContact_Move_Process_Move()
        FindContact_Move_Process_Set()
        OutputInputImport_Process_GetInputFromResearch()
        FindContact_Move_Process_DoMove()
        Contact_List_Interface_cmbContactListName_FillOption()
    End Sub

    ''' <summary>
    ''' Uses the name typed or picked in cmbValue1FindContact. If no list has that name, one is
    ''' created and the combo refreshed; otherwise the existing id is looked up. Either way
    ''' iTargetContactListId is set.
    ''' </summary>
    Public Sub FindContact_Move_Process_Set()
        If Contact_List_Helper_IsContactListNameAvailable(FindContact_Interface_cmbValue1FindContact_Get) = False Then
            iTargetContactListId = Contact_List_Helper_CreateNewContactList(FindContact_Interface_cmbValue1FindContact_Get)
            Contact_List_Interface_cmbContactListName_FillOption()
        Else
            iTargetContactListId = Contact_List_Helper_GetContactListId(FindContact_Interface_cmbValue1FindContact_Get)
        End If
    End Sub

    ''' <summary>
    ''' Inserts one tblContact row for each checked grid row. The row takes iCurCategoryId rather
    ''' than the target category, along with the target list id.
    ''' </summary>
    Public Sub FindContact_Move_Process_DoMove()
        For i As Integer = 0 To dgFindContact.Rows.Count - 1
            If dgFindContact.Rows(i).Cells("bSelected").Value = True Then
                ' Single quotes in the url are doubled so the value stays inside the SQL string
                ' literal. For example, it's becomes it''s.
                sSql = "INSERT INTO tblContact(iCategoryId,iContactListId,sUrl) VALUES(" & _
                        iCurCategoryId & "," & iTargetContactListId & ",'" & Replace(Convert.ToString(dgFindContact.Rows(i).Cells("sUrl").Value), "'", "''") & "')"
                Db_Data_Execute("Insert", sSql)
            End If
        Next
    End Sub

#End Region

#Region "ResolveGoogle"

    Public Sub FindContact_ResolveGoogle_Process_Init()

    End Sub

    ''' <summary>
    ''' Does not navigate by itself; the first Iterate call starts the run. Clearing both arrays and
    ''' setting the index to -1 means each run starts from an empty state.
    ''' </summary>
    Public Sub FindContact_ResolveGoogle_Process_Start()
        iIndexResolveGoogle = -1
        Array_Clear(asUrlUnresolvedResolveGoogle)
        Array_Clear(asUrlResolvedResolveGoogle)
        For i As Integer = 0 To wbGetSER.Document.Links.Count - 1
            ' IndexOf here is case-sensitive, so only links containing "search.Google" with
            ' exactly this casing are collected.
            If wbGetSER.Document.Links(i).ToString.IndexOf("search.Google") > -1 Then
                Array_Add(asUrlUnresolvedResolveGoogle, wbGetSER.Document.Links(i).ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' An empty link list finishes at once: the index goes from -1 to 0, and 0 &lt; 0 fails. Once
    ''' the list is used up, the mode returns to "Research" and control passes to
    ''' FindContact_GetSER_Process_After.
    ''' </summary>
    Public Sub FindContact_ResolveGoogle_Process_Iterate()
        iIndexResolveGoogle += 1
        If iIndexResolveGoogle < asUrlUnresolvedResolveGoogle.Length Then
            wbGetSER.Navigate(asUrlUnresolvedResolveGoogle(iIndexResolveGoogle))
        Else
            sModeFindContact = "Research"
            FindContact_GetSER_Process_After()
        End If
    End Sub

    ''' <summary>
    ''' Takes wbGetSER.Url after the page has loaded, so the address stored and inserted is the one
    ''' the browser ended on, not the link it was sent to. Calling Iterate from here chains each
    ''' page load to the next navigation.
    ''' </summary>
    Public Sub FindContact_ResolveGoogle_Process_HandleDocumentCompleted()
        Array_Add(asUrlResolvedResolveGoogle, wbGetSER.Url.ToString)
        FindContact_GetSER_Process_InsertToTable(wbGetSER.Url.ToString)
        FindContact_ResolveGoogle_Process_Iterate()
    End Sub

#End Region

#Region "ResolveYahoo"

    Public Sub FindContact_ResolveYahoo_Process_Init()

    End Sub

    Public Sub FindContact_ResolveYahoo_Process_Start()
        If Not wbGetSER.Document Is Nothing Then
            Dim wb As WebBrowser = wbGetSER
            Dim nodes As HtmlElementCollection = wb.Document.GetElementsByTagName("a")
            For Each element As HtmlElement In nodes
                Dim sHref As String = element.GetAttribute("href")
                Dim classValue As String = element.GetAttribute("class")
                If Not sHref Is Nothing And sHref.Length <> 0 Then
                    If sHref.ToLower.Equals("description") Then
                        Dim value As String = element.GetAttribute("content")
                    End If
                End If
            Next
        End If

        ' From here the routine matches the Google Start, collecting links that contain the
        ' lowercase text "search.yahoo".
        iIndexResolveYahoo = -1
        Array_Clear(asUrlUnresolvedResolveYahoo)
        Array_Clear(asUrlResolvedResolveYahoo)
        For i As Integer = 0 To wbGetSER.Document.Links.Count - 1
            If wbGetSER.Document.Links(i).ToString.IndexOf("search.yahoo") > -1 Then
                Array_Add(asUrlUnresolvedResolveYahoo, wbGetSER.Document.Links(i).ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same cycle as FindContact_ResolveGoogle_Process_Iterate, but it walks the Yahoo arrays and
    ''' index.
    ''' </summary>
    Public Sub FindContact_ResolveYahoo_Process_Iterate()
        iIndexResolveYahoo += 1
        If iIndexResolveYahoo < asUrlUnresolvedResolveYahoo.Length Then
            wbGetSER.Navigate(asUrlUnresolvedResolveYahoo(iIndexResolveYahoo))
        Else
            sModeFindContact = "Research"
            FindContact_GetSER_Process_After()
        End If
    End Sub

    ''' <summary>
    ''' Records the loaded url and inserts it, then moves the Yahoo run on to its next link.
    ''' </summary>
    Public Sub FindContact_ResolveYahoo_Process_HandleDocumentCompleted()
        Array_Add(asUrlResolvedResolveYahoo, wbGetSER.Url.ToString)
        FindContact_GetSER_Process_InsertToTable(wbGetSER.Url.ToString)
        FindContact_ResolveYahoo_Process_Iterate()
    End Sub

#End Region

#Region "ResolveBing"

    Public Sub _FindContact_Scrape_()


    End Sub


#End Region

#End Region

#Region "Init"

    Public Sub FindContact_Scrape_Process_Init()
        ' Turns off script error dialogs, so pages with script errors load without a dialog box
        ' waiting for a user during automated navigation.
        wbGetSER.ScriptErrorsSuppressed = True
    End Sub

#End Region

#Region "ViewUrl"

    ''' <summary>
    ''' Does not call FindContact_Command_View_Helper_IsValid, so callers must make sure the grid
    ''' has a current row. Storing the index lets btnViewNext_Click continue from this row.
    ''' </summary>
    Public Sub FindContact_Command_View_Logic_ViewUrl()
        lIndexView = dgFindContact.CurrentRow.Index
        FindContact_View_Process_ViewUrl()
    End Sub

#End Region

#Region "View Urls"

    Public Sub FindContact_Command_View_Logic_View()
        If FindContact_Command_View_Helper_IsValid() = False Then Exit Sub
        Dim sUrl As String
        lIndexView = dgFindContact.CurrentRow.Index
        If FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Open In Browser - Url" Then
            sUrl = dgFindContact.CurrentRow.Cells("sUrl").Value
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Open In Browser - Base" Then
            sUrl = "www." & Helper_Url_GetBaseUrl(dgFindContact.CurrentRow.Cells("sUrl").Value)
        End If
        FindContact_View_Process_Navigate(sUrl)
    End Sub

    Private Sub btnViewNext_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Advances before opening, so each click opens the row after the one last shown. Past the
        ' last row nothing more opens.
        If lIndexView + 1 >= dgFindContact.Rows.Count Then Exit Sub
        lIndexView += 1
        FindContact_View_Process_ViewNext()
    End Sub

    ''' <summary>
    ''' Opens the current row's url through the shell, so the system's default browser handles it.
    ''' </summary>
    Public Sub FindContact_View_Process_ViewUrl()
        Diagnostics.Process.Start(FindContact_View_Helper_GetWebAddress(Convert.ToString(dgFindContact.CurrentRow.Cells("sUrl").Value)))
    End Sub

    Public Sub FindContact_View_Process_Navigate(ByVal sUrl As String)
        Diagnostics.Process.Start(FindContact_View_Helper_GetWebAddress(sUrl))
    End Sub

    ''' <summary>
    ''' Opens the row at lIndexView rather than the current row, so stepping with Next does not
    ''' depend on the grid selection.
    ''' </summary>
    Public Sub FindContact_View_Process_ViewNext()
        Diagnostics.Process.Start(FindContact_View_Helper_GetWebAddress(Convert.ToString(dgFindContact.Rows(lIndexView).Cells("sUrl").Value)))
    End Sub

    Private Function FindContact_View_Helper_GetWebAddress(ByVal sValue As String) As String
        Dim uAddress As Uri = Nothing
        If Uri.TryCreate(sValue, UriKind.Absolute, uAddress) _
        AndAlso (uAddress.Scheme = Uri.UriSchemeHttp OrElse uAddress.Scheme = Uri.UriSchemeHttps) Then
            Return sValue
        End If
        Return "http://" & sValue
    End Function

    ''' <summary>
    ''' The result starts as True and turns False only when the grid has no current row, in which
    ''' case a message asks the user to select one.
    ''' </summary>
    Public Function FindContact_Command_View_Helper_IsValid() As Boolean
        FindContact_Command_View_Helper_IsValid = True
        If dgFindContact.CurrentRow Is Nothing OrElse dgFindContact.CurrentRow.Index = -1 Then
            MsgBox("Please Select A Url")
            FindContact_Command_View_Helper_IsValid = False
        Else
        End If
    End Function

#End Region

#Region "Command"

#Region "cmbCommand"

    ''' <summary>
    ''' Each new command choice clears the instruction label and then sets any options that command
    ''' needs.
    ''' </summary>
    Private Sub cmbCommandFindContactCommand_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCommandFindContactCommand.SelectedIndexChanged
        FindContact_Command_Custom_Logic_Start()
    End Sub

    ''' <summary>
    ''' Matches the command text exactly. Text that fits no branch does nothing, and the "List
    ''' Result" options only reload the grid.
    ''' </summary>
    Private Sub btnGoFindContactCommand_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoFindContactCommand.Click
        If FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Delete Result - Selected" Then
            FindContact_Command_DeleteSelected_Logic_Start()
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Move Result To Contact List - All" _
        Or FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Move Result To Contact List - Selected" Then
            FindContact_Command_Process_Move()
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Move To Keyword List - All" _
        Or FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Move To Keyword List - Selected" Then
            FindContact_Command_Process_MoveToKeywordList()
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Send Result To Output - New" _
        Or FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Send Result To Output - Add" Then
            FindContact_Command_Output_Process_Output()
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Open In Browser - Base" _
        Or FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Open In Browser - Url" Then
            FindContact_Command_View_Logic_View()
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "List Result - By Url" _
        Or FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "List Result - By Keyword" _
        Or FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "List Result - By Search Engine" Then
            FindContact_Process_Fill()
        End If
    End Sub

#End Region

#Region "Init"

    ''' <summary>
    ''' Adds the command options without clearing the list first, so calling it twice lists every
    ''' option twice.
    ''' </summary>
    Public Sub FindContact_Command_Command_Process_Init()
        FindContact_Command_Command_Interface_cmbCommandFindContactCommand_FillOption()
    End Sub

#End Region

#End Region

#Region "Custom"

#Region "Logic"

    ''' <summary>
    ''' Reset runs first, so commands that Set does not handle are left with a blank instruction
    ''' label.
    ''' </summary>
    Public Sub FindContact_Command_Custom_Logic_Start()
        FindContact_Command_Custom_Process_Reset()
        FindContact_Command_Custom_Process_Set()
    End Sub

#End Region

#Region "Process"

    Public Sub FindContact_Command_Custom_Process_Reset()
        FindContact_Command_Interface_lblInstructionFindContactCommand_Fill("")
    End Sub

    ''' <summary>
    ''' Only the two Move commands load contact list names into cmbValue1FindContactCommand and show
    ''' a prompt. Other commands leave its items as they were.
    ''' </summary>
    Public Sub FindContact_Command_Custom_Process_Set()
        If FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get = "Move Result To Contact List - All" _
        Or FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get = "Move Result To Contact List - Selected" Then
            FindContact_Command_Interface_cmbValue1FindContactCommand_FillContactListOption()
            FindContact_Command_Interface_lblInstructionFindContactCommand_Fill("Select Contact List")
        End If
    End Sub

#End Region

#End Region

#Region "DeleteAll/Selected"

#Region "Logic"

    ''' <summary>
    ''' Reloads the grid after deleting so the removed rows disappear from view.
    ''' </summary>
    Public Sub FindContact_Command_DeleteSelected_Logic_Start()
        FindContact_Command_DeleteSelected_Process_Start()
        FindContact_Process_Fill()
    End Sub

#End Region

#Region "Process"

    ''' <summary>
    ''' Deletes each checked row from tblFindContact. The grid is left unchanged during the loop, so
    ''' indexes stay valid until the caller reloads it.
    ''' </summary>
    Public Sub FindContact_Command_DeleteSelected_Process_Start()
        For i As Integer = 0 To dgFindContact.Rows.Count - 1
            If dgFindContact.Rows(i).Cells("bSelected").Value = True Then
                sSql = "DELETE * FROM tblFindContact WHERE iFindContactId = " & dgFindContact.Rows(i).Cells("iFindContactId").Value
                Db_Data_Execute("Delete", sSql)
            End If
        Next
    End Sub

#End Region

#End Region

#Region "Move"

#Region "Process"

    ''' <summary>
    ''' Resolves the target first, then moves all rows or only the checked ones according to the
    ''' command text. Afterwards it refreshes the contact list view, the grid, and the contact list
    ''' and schedule combos, so the changes show everywhere.
    ''' </summary>
    Public Sub FindContact_Command_Process_Move()
        FindContact_Command_Process_Set()
        If FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Move Result To Contact List - All" Then
            FindContact_Command_Process_MoveAll()
        ElseIf FindContact_Command_Command_Interface_cmbCommandFindContactCommand_Get() = "Move Result To Contact List - Selected" Then
            FindContact_Command_Process_MoveSelected()
        End If
        Contact_Command_Move_Process_FillContactList()
        FindContact_Process_Fill()
        Contact_List_Interface_cmbContactListName_FillOption()
        Schedule_Interface_cmbContactListSchedule_FillOption()
    End Sub

#End Region

#End Region

End Class
