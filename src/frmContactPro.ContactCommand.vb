' Runs the command actions of the contact form. These actions move contact rows between categories
' and contact lists, open a row's URL, fetch a reach rank for each contact of the current list one
' page at a time, cut URLs down to their root, delete duplicate URLs, tick a number of rows, and
' send selected URLs to the output tab. Most actions read the dgContact grid or the dtContact
' table, write tblContact and tblContactList through Db_Data_Execute with SQL built as strings,
' and then refill the grid with Contact_List_Process_Fill. Fields carry state from one call to the
' next: sNewContactList, lIndex with dtAlexa, and iTargetContactListId.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    'Move
    Dim sNewContactList As String

    'Alexa
    Dim lIndex As Long

    'GetRootUrl
    'OutputInput

    'Move
    Dim iTargetCategoryId As Long
    ''' <summary>
    ''' Written by Contact_Command_Move_Process_Set and read by Contact_Command_Move_Process_Move,
    ''' so Set must run first.
    ''' </summary>
    Dim iTargetContactListId As Long

    ''' <summary>
    ''' Treats each grid row's sNote as a category name. If that category is missing it is created,
    ''' and iCurCategoryId points at it while the "_Move_" list is found or created. The row is then
    ''' copied into that category and list, and the original is deleted by iContactId. The caller's
    ''' iCurCategoryId is saved first and put back after the loop.
    ''' </summary>
    Public Sub Contact_Command_Process_Move()
        Dim iAlexa As Long = Nothing
        Dim iContactListId As Long = Nothing
        Dim iCurrentCategoryId As Long = iCurCategoryId
        Dim sSql As String
        For i As Integer = 0 To dgContact.Rows.Count - 1
            ' Rows whose note is blank or only spaces are left where they are.
            If dgContact.Rows(i).Cells("sNote").Value.ToString.Trim.Length > 0 Then
                'Add Current Category To Category
                If Category_Helper_IsCategoryAvailable(dgContact.Rows(i).Cells("sNote").Value) = False Then
                    Category_Edit_Process_Add(dgContact.Rows(i).Cells("sNote").Value)
                End If
                'iCategoryId
                Dim iCategoryId As Long = Category_Helper_GetCategoryIdFromName(dgContact.Rows(i).Cells("sNote").Value)
                ' This switch lasts only for the current row's work; the saved value is restored
                ' once every row has been handled.
                iCurCategoryId = iCategoryId
                'iContactListId
                If Contact_List_Helper_IsContactListNameAvailable("_Move_") = False Then
                    iContactListId = Contact_List_Helper_CreateNewContactList("_Move_")
                Else
                    iContactListId = Contact_List_Helper_GetContactListId("_Move_")
                End If
                If iContactListId = -1 Then
                    MsgBox("-1")
                End If

                'iAlexa
                If dgContact.Rows(i).Cells("iAlexa").Value.ToString.Trim.Length = 0 Then
                    iAlexa = -1
                Else
                    iAlexa = dgContact.Rows(i).Cells("iAlexa").Value
                End If

                'Insert To Category
                sSql = "INSERT INTO tblContact(iCategoryId, iContactListId,sUrl,sGender,sUsedStatus,iAlexa,sKeyword,sSearchEngine,iPage,sNote,dAlexaUpdated) " _
                & "VALUES(" & iCategoryId & "," & iContactListId & ",'" & Convert.ToString(dgContact.Rows(i).Cells("sUrl").Value).Replace("'", "''") & "','" & Convert.ToString(dgContact.Rows(i).Cells("sGender").Value).Replace("'", "''") _
                & "','" & Convert.ToString(dgContact.Rows(i).Cells("sUsedStatus").Value).Replace("'", "''") & "'," & iAlexa & ",?,?,?,?,?)"
                ' The ? markers are positional, so the values must be added in the same order as
                ' the five columns they fill in the VALUES clause. Clearing first keeps parameters
                ' from an earlier statement out of this one.
                cmCategory.Parameters.Clear()
                For Each sColumn As String In {"sKeyword", "sSearchEngine", "iPage", "sNote", "dAlexaUpdated"}
                    cmCategory.Parameters.AddWithValue("?", dgContact.Rows(i).Cells(sColumn).Value)
                Next
                ' The copy is inserted before the original is deleted, so a failed insert never
                ' leaves the contact missing from both places.
                Db_Data_Execute("Insert", sSql)
                cmCategory.Parameters.Clear()

                'Delete From Current Category
                sSql = "DELETE FROM tblContact WHERE iContactId = " & dgContact.Rows(i).Cells("iContactId").Value
                Db_Data_Execute("Delete", sSql)
            End If
        Next
        ' Puts back the category that was current before the loop changed it for each row.
        iCurCategoryId = iCurrentCategoryId
    End Sub

    ''' <summary>
    ''' Checks the input, moves the matching rows, then reloads the list-name combo and the grid,
    ''' since a new list may have been created.
    ''' </summary>
    Public Sub Contact_Command_Move_Logic_Start()

        If Contact_Command_Move_Helper_IsValid() = False Then Exit Sub
        Contact_Command_Move_Process_Start()
        Contact_List_Interface_cmbContactListName_FillOption()
        Contact_List_Process_Fill()

    End Sub

    Public Sub Contact_Command_Move_Process_Init()
        Contact_Command_Move_Process_FillOpt()
    End Sub

    ''' <summary>
    ''' Offers rank thresholds from 0 to 5,000,000 in steps of 50,000, which is 101 entries (0,
    ''' 50000, …, 5000000).
    ''' </summary>
    Public Sub Contact_Command_Move_Process_FillOpt()
        Contact_Command_Interface_cmbValue1UrlList_Clear()
        For i As Integer = 0 To 5000000 Step 50000
            Contact_Command_Interface_cmbValue1UrlList_Add(i)
        Next
    End Sub

    ''' <summary>
    ''' Builds the target list name from the current list name and a suffix for the chosen command.
    ''' For example, list "Shops" with "&gt;=" and value 100000 gives "Shops &gt;=100000". It
    ''' creates that list in the current category if needed, then moves each matching dtContact row
    ''' by changing only its iContactListId. The "Selected" case reads the grid at the same index as
    ''' dtContact, so the two must be in the same row order.
    ''' </summary>
    Public Sub Contact_Command_Move_Process_Start()

        Dim bMove As Boolean
        Dim iContactListId As Long
        Dim sSql As String

        ' For any other command sNewContactList keeps whatever value it last held.
        If Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move Result - Selected" Then
            sNewContactList = Contact_List_Interface_cmbContactListName_Get() & " Selected"
        ElseIf Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move - Alexa - -1" Then
            sNewContactList = Contact_List_Interface_cmbContactListName_Get() & " -1"
        ElseIf Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move - Alexa - >=" Then
            sNewContactList = Contact_List_Interface_cmbContactListName_Get() & " >=" & Contact_Command_Interface_cmbValue1UrlList_Get()
        ElseIf Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move - Alexa - <=" Then
            sNewContactList = Contact_List_Interface_cmbContactListName_Get() & " <=" & Contact_Command_Interface_cmbValue1UrlList_Get()
        End If


        If Contact_Command_Move_Helper_IsContactListNameAvailable() = False Then
            Contact_Command_Move_Process_CreateContactList()
        End If
        iContactListId = Contact_Command_Move_Helper_GetContactListId()

        ' -1 means no list row was found even after the create step.
        If iContactListId = -1 Then
            MsgBox("Url Type Id Is Invalid")
            Exit Sub
        End If

        For i As Integer = 0 To dtContact.Rows.Count - 1

            bMove = False

            If Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move Result - Selected" Then
                If dgContact.Rows(i).Cells("bSelected").Value = True Then
                    bMove = True
                End If
            ElseIf Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move - Alexa - -1" Then
                ' Rows with a null rank are never moved by the rank commands; only an explicit -1
                ' counts as unranked here.
                If Not IsDBNull(dtContact.Rows(i)("iAlexa")) Then
                    If dtContact.Rows(i)("iAlexa") = -1 Then
                        bMove = True
                    End If
                End If
            ElseIf Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move - Alexa - >=" Then
                If Not IsDBNull(dtContact.Rows(i)("iAlexa")) Then
                    ' The threshold is included in both directions: with 100000 chosen, a row of
                    ' rank 100000 moves under ">=" and also under "<=".
                    If dtContact.Rows(i)("iAlexa") >= Contact_Command_Interface_cmbValue1UrlList_Get() Then
                        bMove = True
                    End If
                End If
            ElseIf Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move - Alexa - <=" Then
                If Not IsDBNull(dtContact.Rows(i)("iAlexa")) Then
                    If dtContact.Rows(i)("iAlexa") <= Contact_Command_Interface_cmbValue1UrlList_Get() Then
                        bMove = True
                    End If
                End If
            End If

            ' The row keeps its iContactId and category; only its list changes.
            If bMove = True Then
                'iContactListId
                '--------------------------------------------------------
                sSql = "UPDATE tblContact SET iContactListId = " & iContactListId

                '--------------------------------------------------------
                sSql = sSql & " WHERE "
                '--------------------------------------------------------
                sSql = sSql & "iContactId = " & dtContact.Rows(i)("iContactId")
                '--------------------------------------------------------
                Db_Data_Execute("Update", sSql)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Creates the list inside iCurCategoryId. Quotes in the name are doubled so they stay part of
    ''' the SQL string literal.
    ''' </summary>
    Public Sub Contact_Command_Move_Process_CreateContactList()
        Dim sSql As String
        sSql = "INSERT INTO tblContactList(iCategoryId,sContactListName) VALUES(" _
        & iCurCategoryId & ",'" & Replace(sNewContactList, "'", "''") & "')"
        Db_Data_Execute("Insert", sSql)
    End Sub

    ''' <summary>
    ''' Returns -1 when no list with that name exists in the current category, and the first match
    ''' when there are several.
    ''' </summary>
    Public Function Contact_Command_Move_Helper_GetContactListId() As Long
        Dim iContactListId As Long = -1
        Db_Data_Execute("Select", "SELECT iContactListId FROM tblContactList WHERE iCategoryId = " & iCurCategoryId & " AND sContactListName = '" & Replace(sNewContactList, "'", "''") & "'")
        If mDb.dtQuery.Rows.Count > 0 Then
            iContactListId = mDb.dtQuery.Rows(0)("iContactListId")
        End If
        Return iContactListId
    End Function

    ''' <summary>
    ''' Only the two threshold commands need a value. An empty value or a non-numeric one shows a
    ''' message and returns False; every other command passes.
    ''' </summary>
    Public Function Contact_Command_Move_Helper_IsValid() As Boolean
        Dim bValid As Boolean = True

        If Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move - Alexa - >=" Or Contact_Command_Interface_cmbCommandContactCommand_Get() = "Move - Alexa - <=" Then
            If Contact_Command_Interface_cmbValue1UrlList_Get().Length = 0 Then
                MsgBox("Input Is Empty")
                bValid = False
            ElseIf IsNumeric(Contact_Command_Interface_cmbValue1UrlList_Get()) = False Then
                MsgBox("Please Enter A Number")
                bValid = False
            Else

            End If
        Else

        End If

        Return bValid

    End Function

    ''' <summary>
    ''' Returns True when a list named sNewContactList already exists in the current category, and
    ''' False when it still has to be created.
    ''' </summary>
    Public Function Contact_Command_Move_Helper_IsContactListNameAvailable() As Boolean
        Dim bAvailable As Boolean = False
        Dim sSql As String

        sSql = "SELECT * FROM tblContactList WHERE iCategoryId = " & iCurCategoryId & " AND sContactListName = '" & Replace(sNewContactList, "'", "''") & "'"

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            bAvailable = True
        End If

        Return bAvailable

    End Function

    ''' <summary>
    ''' Needs a current row. Any command other than the two navigate ones leaves sUrl as Nothing
    ''' when it reaches Process_Go.
    ''' </summary>
    Public Sub Contact_Command_OpenUrlInBrowser_Logic_OpenUrlInBrowser()
        If Not Contact_Command_OpenUrlInBrowser_Helper_IsValid() Then Exit Sub

        Dim sUrl As String
        ' "Url" passes the stored value whole. "Base Url" keeps only the part before the first
        ' slash, e.g. "site.com/a/b" becomes "site.com".
        If Contact_Command_Interface_cmbCommandContactCommand_Get() = "Navigate - Url" Then
            sUrl = dgContact.CurrentRow.Cells("sUrl").Value
        ElseIf Contact_Command_Interface_cmbCommandContactCommand_Get() = "Navigate - Base Url" Then
            sUrl = dgContact.CurrentRow.Cells("sUrl").Value.Split("/")(0)
        End If

        Contact_Command_OpenUrlInBrowser_Process_Go(sUrl)

    End Sub

    Public Sub Contact_Command_OpenUrlInBrowser_Process_Go(ByVal sUrl As String)
        ' The stored URL is first turned into a full web address, then handed to Process.Start,
        ' which opens it with the system's default handler.
        Process.Start(FindContact_View_Helper_GetWebAddress(sUrl))
    End Sub

    ''' <summary>
    ''' Shows "Please Choose A Row" and returns False when the grid has no current row.
    ''' </summary>
    Public Function Contact_Command_OpenUrlInBrowser_Helper_IsValid() As Boolean
        Dim bValid As Boolean = True
        If IsDBNull(dgContact) = True Then
            MsgBox("Please Choose A Row")
            Return False

        End If
        If IsNothing(dgContact) = True Then
            MsgBox("Please Choose A Row")
            Return False
        End If

        If dgContact.CurrentRow Is Nothing OrElse dgContact.CurrentRow.Index = -1 Then
            MsgBox("Please Choose A Row")
            Return False
        End If

        Return bValid

    End Function

    ''' <summary>
    ''' DocumentCompleted can fire more than once per page, so the ReadyState check lets the rank
    ''' parsing run only once the whole page has loaded.
    ''' </summary>
    Private Sub wbContact_Command_GetAlexa_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbUrl.DocumentCompleted

        If wbUrl.ReadyState = WebBrowserReadyState.Complete Then
            Contact_Command_GetAlexa_Process_DocumentCompleted()
        End If

    End Sub

    ''' <summary>
    ''' Loads iContactId and sUrl for the current category and list into dtAlexa. A copy is kept so
    ''' the list stays fixed while the later update queries run. Start, Next, Navigate,
    ''' DocumentCompleted and Next then repeat until every row has been visited.
    ''' </summary>
    Public Sub Contact_Command_GetAlexa_Process_Start()

        Dim sSql As String

        sSql = "SELECT iContactId,sUrl FROM tblContact WHERE iCategoryId = " _
        & iCurCategoryId & " AND iContactListId = " & iCurContactListId

        Db_Data_Execute("Select", sSql)

        dtAlexa = mDb.dtQuery.Copy()
        lIndex = -1

        Contact_Command_GetAlexa_Process_Next()

    End Sub

    ''' <summary>
    ''' Each call moves to the next row and starts its page load; the completion handler calls back
    ''' here. With no rows, or after the last one, it shows "Done" and the chain stops.
    ''' </summary>
    Public Sub Contact_Command_GetAlexa_Process_Next()
        lIndex = lIndex + 1
        If lIndex < dtAlexa.Rows.Count Then
            Me.wbUrl.Navigate("http://data.alexa.com/data?cli=10&url=" & dtAlexa.Rows(lIndex)("sUrl"))
        Else
            MsgBox("Done")
            Exit Sub
        End If
    End Sub

    Public Sub Contact_Command_GetAlexa_Process_DocumentCompleted()

        Dim sReg As String
        Dim oReg As Regex
        Dim oMatch As Match
        Dim sRank As String
        Dim sSql As String

        ' Matches the REACH RANK attribute. For example, the text <REACH RANK="12345" /> yields
        ' sRank "12345" once the prefix and suffix are stripped.
        sReg = "(<REACH RANK="")([A-Za-z0-9]+)("" />)"
        oReg = New Regex(sReg)
        oMatch = oReg.Match(wbUrl.Document.Body.OuterText)

        ' When the page has no rank, the row is left unchanged and the chain still moves on.
        If oMatch.Success Then

            sRank = oMatch.ToString.Replace("<REACH RANK=""", "").Replace(""" />", "")
            ' DATE() is evaluated by the database, so the stored update date is the server's
            ' current date.
            sSql = "UPDATE tblContact SET iAlexa = " & sRank & ", dAlexaUpdated = DATE()" _
            & " WHERE iContactId = " & dtAlexa.Rows(lIndex)("iContactId")
            Db_Data_Execute("Update", sSql)
        End If

        ' The grid is refilled after every page, so ranks show up as they arrive.
        Contact_List_Process_Fill()

        Contact_Command_GetAlexa_Process_Next()

    End Sub

    ''' <summary>
    ''' Needs at least one ticked row and a Yes answer before any URL is rewritten.
    ''' </summary>
    Public Sub Contact_Command_GetRootUrl_Logic_Do()
        If Contact_Command_GetRootUrl_IsValid() = False Then Exit Sub

        If MsgBox("Are You Sure ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Url_ReduceToRootContact_List_Process_Do()


        Contact_List_Process_Fill()

    End Sub

    ''' <summary>
    ''' Replaces each ticked row's sUrl with what Helper.Helper_Url_GetBaseUrl returns for it,
    ''' doubling quotes for the SQL literal.
    ''' </summary>
    Public Sub Url_ReduceToRootContact_List_Process_Do()
        For i As Integer = 0 To dgContact.Rows.Count - 1
            If dgContact.Rows(i).Cells("bSelected").Value = True Then
                sSql = "UPDATE tblContact SET sUrl = '" & Replace(Helper.Helper_Url_GetBaseUrl(dgContact.Rows(i).Cells("sUrl").Value), "'", "''") & "' WHERE " _
                & "iContactId = " & dgContact.Rows(i).Cells("iContactId").Value
                Db_Data_Execute("Update", sSql)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stops at the first ticked row; one is enough.
    ''' </summary>
    Public Function Contact_Command_GetRootUrl_IsValid() As Boolean
        Dim bValid As Boolean = False
        For i As Integer = 0 To dgContact.Rows.Count - 1
            If dgContact.Rows(i).Cells("bSelected").Value = True Then
                bValid = True
                Exit For
            End If
        Next

        If Not bValid Then
            MsgBox("Nothing Is Selected")
        End If

        Return bValid
    End Function

    ''' <summary>
    ''' The flag is on only while this one fill runs, so later refills go back to normal order.
    ''' </summary>
    Public Sub Contact_Command_Order_Logic_Order()
        bUrlOthersOrderMode = True
        Contact_List_Process_Fill()
        bUrlOthersOrderMode = False
    End Sub

    ''' <summary>
    ''' The value combo is shared: it holds rank thresholds, row counts or list names, depending on
    ''' which command filled it last.
    ''' </summary>
    Public Sub Contact_Command_Interface_cmbValue1UrlList_Add(ByVal sValue As String)
        cmbValue1ContactCommand.Items.Add(sValue)
    End Sub

    Public Sub Contact_Command_Interface_cmbValue1UrlList_Fill(ByVal sValue As String)
        cmbValue1ContactCommand.Text = sValue
    End Sub

    Public Function Contact_Command_Interface_cmbValue1UrlList_Get() As String
        Return cmbValue1ContactCommand.Text
    End Function

    Public Sub Contact_Command_Interface_cmbValue1UrlList_Clear()
        cmbValue1ContactCommand.Items.Clear()
    End Sub

    Private Sub Contact_Command_DeleteDuplicate_Logic_DeleteDuplicate()
        Contact_Command_DeleteDuplicate_Process_DeleteDuplicate()

        Contact_List_Process_Fill()
    End Sub

    ''' <summary>
    ''' For example, if ids 3 and 7 share "a.com" and id 9 is "b.com", ids 7 and 9 stay and 3 is
    ''' deleted. The list id is passed as a parameter for the subquery and also joined into the
    ''' outer clause.
    ''' </summary>
    Public Sub Contact_Command_DeleteDuplicate_Process_DeleteDuplicate()
        ' Within each sUrl group of the current list only the highest iContactId survives, so the
        ' same URL in another list is left alone.
        Dim sSql As String = "DELETE * FROM tblContact WHERE iContactId NOT IN ( SELECT MAX(iContactId) FROM tblContact WHERE iContactListId = ? GROUP BY sUrl) AND iContactListId = " & iCurContactListId
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", iCurContactListId)
        Db_Data_Execute("Delete", sSql)
        cmCategory.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Moves the rows, refills the grid, and then selects and scrolls back to row iCurRowUrl if
    ''' that index still exists after the refill.
    ''' </summary>
    Private Sub btnMoveUrl_Click(ByVal sender As Object, ByVal e As EventArgs)
        Contact_Command_Process_Move()
        Contact_List_Process_Fill()
        ' The row index must be less than the new row count, or the selection would point past the
        ' end of the grid.
        If Not dgContact.Rows.Count <= iCurRowUrl Then
            dgContact.Rows(iCurRowUrl).Selected = True
            dgContact.FirstDisplayedScrollingRowIndex = iCurRowUrl
        End If
        Contact_List_Interface_cmbContactListName_FillOption()
        Contact_Contact_Process_Clear()
        Category_Process_Fill()
    End Sub

    Public Sub Contact_Command_Select_Logic_Select()
        Contact_Command_Select_Select_Process_Select()
    End Sub

    Public Sub Contact_Command_Select_Process_Init()

    End Sub

    ''' <summary>
    ''' Starts the combo blank, then offers counts 1–19, 20–45 in steps of 5 and 50–100 in steps of
    ''' 10.
    ''' </summary>
    Public Sub Contact_Command_Select_Process_FillOpt()
        Contact_Command_Interface_cmbValue1UrlList_Clear()
        Contact_Command_Interface_cmbValue1UrlList_Fill("")
        For i As Integer = 1 To 19
            Contact_Command_Interface_cmbValue1UrlList_Add(i)
        Next
        For i As Integer = 20 To 49 Step 5
            Contact_Command_Interface_cmbValue1UrlList_Add(i)
        Next
        For i As Integer = 50 To 100 Step 10
            Contact_Command_Interface_cmbValue1UrlList_Add(i)
        Next
    End Sub

    ''' <summary>
    ''' Ticks the first N unticked rows from the top, where N is Val of the combo text. For example,
    ''' with N = 5 and rows 0 and 1 already ticked, rows 2 to 6 become ticked. Text that Val reads
    ''' as 0 ticks nothing.
    ''' </summary>
    Public Sub Contact_Command_Select_Select_Process_Select()
        Dim lCount As Long = 0
        For i As Integer = 0 To dgContact.Rows.Count - 1
            If dgContact.Rows(i).Cells("bSelected").Value = False Then
                lCount = lCount + 1
                If lCount <= Val(Contact_Command_Interface_cmbValue1UrlList_Get()) Then
                    dgContact.Rows(i).Cells("bSelected").Value = True
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Collects the ticked URLs, shows them from asOutput in the output tab, and switches to that
    ''' tab.
    ''' </summary>
    Public Sub Contact_Command_Output_Logic_Output()
        Contact_Command_Output_Process_Output()
        OutputInput_Process_Fill(asOutput)
        tabApp.SelectTab("tabOutputInput")
    End Sub

    Public Sub Contact_Command_Output_Process_Fill()


    End Sub

    ''' <summary>
    ''' Any command other than "New" or "Add" appends to the data already collected.
    ''' </summary>
    Public Sub Contact_Command_Output_Process_Output()

        ' "New" and "Add" both start the results sent from empty; "Add" then keeps the output box's text after them.
        If Contact_Command_Interface_cmbCommandContactCommand_Get() = "Send Result To Output - New" Or Contact_Command_Interface_cmbCommandContactCommand_Get() = "Send Result To Output - Add" Then
            OutputInput_Data_Clear()
        End If

        For i As Integer = 0 To dgContact.Rows.Count - 1
            If dgContact.Rows(i).Cells("bSelected").Value = True Then
                ' URLs are added in grid order, one for each ticked row.
                OutputInput_Data_Add(dgContact.Rows(i).Cells("sUrl").Value)
            End If
        Next
        tabApp.SelectTab("tabOutputInput")

    End Sub

    'Move
    Public Sub Contact_Command_Move_Logic_Move()

        Contact_Command_Move_Process_Set()
        Contact_Command_Move_Process_Move()

        Contact_List_Process_Fill()
        Category_Process_Fill()

    End Sub

    ''' <summary>
    ''' Uses the combo text as the target list name. If the list is missing it is created and the
    ''' list combo is reloaded; either way its id ends up in iTargetContactListId.
    ''' </summary>
    Public Sub Contact_Command_Move_Process_Set()

        If Contact_List_Helper_IsContactListNameAvailable(Contact_Command_Interface_cmbValue1UrlList_Get()) = False Then
            iTargetContactListId = Contact_List_Helper_CreateNewContactList(Contact_Command_Interface_cmbValue1UrlList_Get())
            Contact_List_Interface_cmbContactListName_FillOption()
        Else
            iTargetContactListId = Contact_List_Helper_GetContactListId(Contact_Command_Interface_cmbValue1UrlList_Get())
        End If

    End Sub

    ''' <summary>
    ''' Copies each ticked row into the target list within the current category, then deletes the
    ''' original. A null rank becomes -1, a null iPage becomes NULL and a null update date becomes
    ''' 1/1/2000. Other dates are written with the invariant culture in month-first form inside #
    ''' delimiters, so the result does not depend on the machine's culture.
    ''' </summary>
    Public Sub Contact_Command_Move_Process_Move()

        Dim iAlexa As Long
        Dim dAlexaUpdated As String
        Dim sSql As String

        For i As Integer = 0 To dgContact.Rows.Count - 1
            If dgContact.Rows(i).Cells("bSelected").Value = True Then
                'iAlexa
                If IsDBNull(dgContact.Rows(i).Cells("iAlexa").Value) Then
                    iAlexa = -1
                Else
                    iAlexa = dgContact.Rows(i).Cells("iAlexa").Value
                End If
                'dAlexaUpdated
                If IsDBNull(dgContact.Rows(i).Cells("dAlexaUpdated").Value) Then
                    dAlexaUpdated = "1/1/2000"
                Else
                    dAlexaUpdated = CDate(dgContact.Rows(i).Cells("dAlexaUpdated").Value).ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture)
                End If
                'dAlexaUpdated
                If IsDBNull(dgContact.Rows(i).Cells("dAlexaUpdated").Value) Then
                    dAlexaUpdated = "1/1/2000"
                Else
                    dAlexaUpdated = CDate(dgContact.Rows(i).Cells("dAlexaUpdated").Value).ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture)
                End If
                sSql = "INSERT INTO tblContact(iCategoryId,iContactListId,sUrl,sKeyword,sSearchEngine,iPage,sNote,iAlexa,dAlexaUpdated,sUsedStatus)" _
                 & " VALUES(" & iCurCategoryId _
                 & "," & iTargetContactListId _
                 & ",'" & Convert.ToString(dgContact.Rows(i).Cells("sUrl").Value).Replace("'", "''") _
                 & "','" & Convert.ToString(dgContact.Rows(i).Cells("sKeyword").Value).Replace("'", "''") _
                 & "','" & Convert.ToString(dgContact.Rows(i).Cells("sSearchEngine").Value).Replace("'", "''") _
                 & "'," & If(IsDBNull(dgContact.Rows(i).Cells("iPage").Value), "NULL", dgContact.Rows(i).Cells("iPage").Value) _
                 & ",'" & Convert.ToString(dgContact.Rows(i).Cells("sNote").Value).Replace("'", "''") _
                 & "'," & iAlexa _
                 & ",#" & dAlexaUpdated & "#" _
                 & ",'" & Convert.ToString(dgContact.Rows(i).Cells("sUsedStatus").Value).Replace("'", "''") _
                 & "')"
                ' Insert comes before delete, so a failed insert leaves the original row in place.
                Db_Data_Execute("Insert", sSql)
                sSql = "DELETE * FROM tblContact WHERE iContactId = " & dgContact.Rows(i).Cells("iContactId").Value
                Db_Data_Execute("Delete", sSql)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the value combo with the names of the lists in iTargetCategoryId, in alphabetical
    ''' order.
    ''' </summary>
    Public Sub Contact_Command_Move_Process_FillContactList()
        Contact_Command_Interface_cmbValue1UrlList_Clear()
        Dim sSql As String
        sSql = "SELECT sContactListName FROM tblContactList WHERE iCategoryId = " & iTargetCategoryId & " ORDER BY sContactListName"
        Db_Data_Execute("Select", sSql)
        For i As Integer = 0 To mDb.dtQuery.Rows.Count - 1
            Contact_Command_Interface_cmbValue1UrlList_Add(mDb.dtQuery.Rows(i)("sContactListName"))
        Next
    End Sub

End Class
