Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

#Region "    Class Variables "

    '' Schedule
    Private iCurIndexSchedule As Int64
    ''' <summary>
    ''' Total shown as the denominator of the "N Of M" index label.
    ''' </summary>
    Private iTotalRecordSchedule As Int64
    ''' <summary>
    ''' "-" acts as a marker: while it holds "-", lblIndexSchedule_Fill leaves it and shows "-"
    ''' instead of the "N Of M" text.
    ''' </summary>
    Private sCurIndexSchedule As String
    Private sCurrentUrlSubmit As String
    Private sStartTimeSubmitAllTime As String
    ''' <summary>
    ''' Written to the tblValue row Schedule/AllTimeStat/TotalSubmit and shown in
    ''' lblTotalScheduleAllTime.
    ''' </summary>
    Private iTotalSubmitAllTime As Int64
    '' Output Input
    Private asInput As String()
    ''' <summary>
    ''' Number of filled slots in asOutput, which is also the index the next OutputInput_Data_Add
    ''' writes to.
    ''' </summary>
    Private lCountOutputInput As Int64
    ''' <summary>
    ''' Category id of 'General-BadList', or -1 when that category row is absent. It stays 0 until
    ''' OutputInputImport_Process_Init runs.
    ''' </summary>
    Private iGeneralBadListId As Int64
    ''' <summary>
    ''' Same length as asInput, since blank lines are copied too.
    ''' </summary>
    Private asRootUrlList As String()
    Private asGood() As String
    Private asNew() As String
    ''' <summary>
    ''' Distinct values of asNew, sorted in place before they are shown in the output box.
    ''' </summary>
    Private asUnique() As String

    ''' <summary>
    ''' Set to -1 by MessageList_Logic_Init. MessageList_Data_Open loads the tblMessageList row with
    ''' this id.
    ''' </summary>
    Private iCurMessageListId As Int64

    '' Import Data

#End Region

#Region "    Controls "

    Friend WithEvents lblIndexSchedule As System.Windows.Forms.Label
    Friend WithEvents lblCurrentUrlSchedule As System.Windows.Forms.Label
    Friend WithEvents lblLastSubmitSchedule As System.Windows.Forms.Label
    Friend WithEvents lblTotalSchedule As System.Windows.Forms.Label
    Friend WithEvents lblStartSchedule As System.Windows.Forms.Label

#End Region

#Region "   Schedule Code - Process - Update Total Submit ALL Time "

    Public Sub Schedule_Stat_Process_UpdateTotalSubmitAllTime()
        ' The total is joined into the SQL as a number. The UPDATE inserts nothing, so if the row
        ' does not exist the stored total is left unchanged.
        sSql = "UPDATE tblValue SET iValue = " & iTotalSubmitAllTime & " WHERE sCategory = 'Schedule' AND sGroup = 'AllTimeStat' AND sDesc = 'TotalSubmit'"
        Db_Data_Execute("Update", sSql)
    End Sub


#End Region

#Region "   Schedule Code - Interface - Stat "

    Public Sub Schedule_Stat_Interface_lblCurrentUrlSchedule_Fill()
        lblCurrentUrlSchedule.Text = sCurrentUrlSubmit
    End Sub

    Public Sub Schedule_Stat_Interface_lblStartScheduleAllTime_Fill()
        lblStartScheduleAllTime.Text = sStartTimeSubmitAllTime
    End Sub

    Public Sub Schedule_Stat_Interface_lblTotalScheduleAllTime_Fill()
        ' The Int64 is turned into text by VB's implicit conversion.
        lblTotalScheduleAllTime.Text = iTotalSubmitAllTime
    End Sub

    Public Sub Schedule_Stat_Interface_lblCycle_Fill(ByVal sValue As String)
        lblCycle.Text = sValue
    End Sub

    Public Sub Schedule_Stat_Interface_lblCycleStartTime_Fill(ByVal sValue As String)
        lblCycleStartTime.Text = sValue
        Dim lMinute As Int64
        ' Any value other than "-" must parse as a date, or DateTime.Parse throws. DateDiff from
        ' Now to a start time 30 minutes ahead gives 30, so the label reads "... (30 minute(s) )".
        ' For past times, or for "-", lMinute stays at or below 0 and no suffix is added.
        If sValue <> "-" Then lMinute = DateDiff(DateInterval.Minute, Now, DateTime.Parse(sValue))
        If lMinute > 0 Then lblCycleStartTime.Text = lblCycleStartTime.Text & " (" & lMinute & " minute(s) )"
    End Sub

    Public Sub Schedule_Stat_Interface_lblIndexSchedule_Fill()
        ' The "+" is evaluated before the "&", and the stored index is zero-based. For example,
        ' iCurIndexSchedule 4 with 10 records shows "5 Of 10".
        If sCurIndexSchedule <> "-" Then sCurIndexSchedule = iCurIndexSchedule + 1 & " Of " & iTotalRecordSchedule
        lblIndexSchedule.Text = sCurIndexSchedule
    End Sub

    Public Sub Schedule_Stat_Interface_lblLastSubmitSchedule_Fill(ByVal sValue As String)
        lblLastSubmitSchedule.Text = sValue
    End Sub

    Public Sub Schedule_Stat_Interface_lblTotalSchedule_Fill(ByVal sValue As String)
        lblTotalSchedule.Text = sValue
    End Sub

    Public Sub Schedule_Stat_Interface_lblStartSchedule_Fill(ByVal sValue As String)
        lblStartSchedule.Text = sValue
    End Sub

#End Region
  
#Region "   Output Input "
    
#Region " Output Input - Interface "

#Region " Command Output  "

    ''' <summary>
    ''' The line count follows every change of the text.
    ''' </summary>
    Private Sub txtOutputInput_MultilineChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputInput.TextChanged
        OutputInput_Interface_lblLineOutputInput_Fill()
    End Sub

    Private Sub cmbCommandOutput_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCommandOutput.SelectedIndexChanged
        ' Refills the target-list choices whenever a different command is picked.
        OutputInput_Process_FillValue()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Empties the asOutput buffer before emptying the box, so the next Data_Add starts again
        ' at index 0.
        OutputInput_Data_Clear()
        OutputInput_Interface_txtOutputInput_Fill("")
    End Sub

    Public Sub OutputInput_Process_Init()
        OutputInputImport_Process_Init()
    End Sub

    ''' <summary>
    ''' Nothing shows "No Output" and leaves the box untouched. Each item gets a trailing vbCrLf, so
    ''' {"a","b"} becomes "a", CrLf, "b", CrLf, and the line label then shows 2.
    ''' </summary>
    Public Sub OutputInput_Process_Fill(ByRef asArray As String())
        Dim sValue As String
        If IsNothing(asArray) Then
            MsgBox("No Output")
            Exit Sub
        End If
        For l As Int32 = 0 To asArray.Length - 1
            sValue = sValue & asArray(l) & vbCrLf
        Next
        ' In "Add" mode the existing box text is appended after the new lines, so new results
        ' appear above the old ones. "Or" evaluates both getters.
        If Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Send Result To Output - Add" Or _
        Contact_Command_Interface_cmbCommandContactCommand_Get = "Send Result To Output - Add" Then
            sValue = sValue & OutputInput_Interface_txtOutputInput_Get()
        End If
        OutputInput_Interface_txtOutputInput_Fill(sValue)
        ' Setting the text already raises TextChanged, which refreshes this label. This call
        ' refreshes it again with the same text.
        OutputInput_Interface_lblLineOutputInput_Fill()
    End Sub

    Public Sub OutputInput_Process_FillValue()
        Dim sSql As String

        ' Only these two commands load names, both limited to the current category. Any other
        ' command leaves the existing combo items in place.
        If OutputInput_Interface_cmbCommandOutput_Get() = "Import To Keyword List" Then
            OutputInput_Interface_cmbValue1Output_List_Clear()

            sSql = "SELECT sKeywordListName FROM tblKeywordList WHERE iCategoryId = " & iCurCategoryId & " ORDER BY sKeywordListName"
            Db_Data_Execute("Select", sSql)

            ' The rows come from the select just executed, so nothing may run another query
            ' between the execute and this loop.
            For i = 0 To mDb.dtQuery.Rows.Count - 1
                OutputInput_Interface_cmbValue1Output_List_Add(mDb.dtQuery.Rows(i)("sKeywordListName"))
            Next

        ElseIf OutputInput_Interface_cmbCommandOutput_Get() = "Url List" Then
            OutputInput_Interface_cmbValue1Output_List_Clear()
            sSql = "SELECT sContactListName FROM tblContactList WHERE iCategoryId = " & iCurCategoryId & " ORDER BY sContactListName"
            Db_Data_Execute("Select", sSql)

            For i = 0 To mDb.dtQuery.Rows.Count - 1
                OutputInput_Interface_cmbValue1Output_List_Add(mDb.dtQuery.Rows(i)("sContactListName"))
            Next
        End If
    End Sub

#Region "  Output Input - Data "

    Public Sub OutputInput_Data_Clear()
        asOutput = Nothing
        lCountOutputInput = 0
    End Sub

    Public Sub OutputInput_Data_Add(ByVal sInput As String)
        ' The array grows by one slot on each call, and the slot index equals the count before the
        ' increment. After a Clear, the first add puts the value at index 0 of a one-item array.
        ReDim Preserve asOutput(lCountOutputInput)
        asOutput(lCountOutputInput) = sInput
        lCountOutputInput = lCountOutputInput + 1
    End Sub

#End Region

#Region "  Output Input - Data 2 "

#Region " txtOutputInput "
    Public Sub OutputInput_Interface_txtOutputInput_Fill(ByVal sValue As String)
        txtOutputInput.Text = sValue
    End Sub

    Public Function OutputInput_Interface_txtOutputInput_Get() As String
        Return txtOutputInput.Text
    End Function
#End Region

#Region " cmbCommandOutput "
    Public Sub OutputInput_Interface_cmbCommandOutput_Add(ByVal sValue As String)
        cmbCommandOutput.Items.Add(sValue)
    End Sub
    Public Sub OutputInput_Interface_cmbCommandOutput_Fill(ByVal sValue As String)
        cmbCommandOutput.Text = sValue
    End Sub

    Public Sub OutputInput_Interface_cmbCommandOutput_FillOption()
        ' Clearing first keeps repeated calls from listing the three commands twice.
        OutputInput_Interface_cmbCommandOutput_Clear()
        OutputInput_Interface_cmbCommandOutput_Add("Import To Keyword List")
        OutputInput_Interface_cmbCommandOutput_Add("Copy To Clipboard")
        OutputInput_Interface_cmbCommandOutput_Add("Clear")
    End Sub

    Public Function OutputInput_Interface_cmbCommandOutput_Get() As String
        Return cmbCommandOutput.Text.Trim
    End Function

    Public Sub OutputInput_Interface_cmbCommandOutput_Clear()
        cmbCommandOutput.Items.Clear()
    End Sub
#End Region

#Region " cmbValue1Output "

    Public Sub OutputInput_Interface_cmbValue1Output_List_Add(ByVal sValue As String)
        cmbValue1Output.Items.Add(sValue)
    End Sub

    Public Sub OutputInput_Interface_cmbValue1Output_List_Fill(ByVal sValue As String)
        cmbValue1Output.Text = sValue
    End Sub

    Public Function OutputInput_Interface_cmbValue1Output_List_Get() As String
        Return cmbValue1Output.Text
    End Function

    Public Sub OutputInput_Interface_cmbValue1Output_List_Clear()
        cmbValue1Output.Items.Clear()
    End Sub

#End Region

#End Region

#End Region

#Region " Output Input - Logic "

    Private Sub btnGoOutput_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoOutput.Click
        ' Dispatches on the trimmed command text. Unrecognised text does nothing, and only the
        ' import asks for confirmation.
        If OutputInput_Interface_cmbCommandOutput_Get() = "Import To Keyword List" Then
            If MsgBox("Are You Sure ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            OutputInputImport_Logic_ImportKeywordToKeywordList()
        ElseIf OutputInput_Interface_cmbCommandOutput_Get() = "Copy To Clipboard" Then
            OutputInputImport_Logic_Copy()
        ElseIf OutputInput_Interface_cmbCommandOutput_Get() = "Clear" Then
            OutputInputImport_Logic_Clear()
        End If

    End Sub
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The order matters: GetRootUrlList reads asInput, GetGood and GetNew read asRootUrlList,
        ' GetUnique reads asNew, and GetUniqueSort sorts asUnique in place before it is shown.
        OutputInputImport_Process_GetInput()
        OutputInputImport_Process_GetRootUrlList()

        OutputInputImport_Process_GetGood()
        OutputInputImport_Process_GetNew()
        OutputInputImport_Process_GetUnique()
        OutputInputImport_Process_GetUniqueSort()
        OutputInput_Process_Fill(asUnique)
    End Sub

    Public Sub OutputInputImport_Logic_Clear()
        OutputInput_Interface_txtOutputInput_Fill("")
    End Sub

    Public Sub OutputInputImport_Logic_Copy()
        ' Clipboard.SetText rejects an empty string, so an empty output box copies nothing.
        If OutputInput_Interface_txtOutputInput_Get() <> "" Then Clipboard.SetText(OutputInput_Interface_txtOutputInput_Get)
    End Sub

    Public Sub OutputInputImport_Logic_ImportKeywordToKeywordList()
        ' Input is read before the list name is checked. iTargetCategoryId is also set before that
        ' check, so both are assigned even when the empty-name message stops the import.
        OutputInputImport_Process_GetInput()

        iTargetCategoryId = iCurCategoryId
        If OutputInput_Interface_cmbValue1Output_List_Get.Length = 0 Then MsgBox("Type Cannot Be Empty") : Exit Sub
        If OutputInput_Interface_cmbCommandOutput_Get() = "Import To Keyword List" Then
            ' When the helper returns False, a list with this name is created in the current
            ' category, its id is looked up by name, and the list combo is refreshed. Otherwise
            ' the id of the existing list is fetched.
            If Not Keyword_List_Helper_IsKeywordListNameAvailable(OutputInput_Interface_cmbValue1Output_List_Get) Then
                Keyword_List_Helper_CreateNewKeywordList(OutputInput_Interface_cmbValue1Output_List_Get)
                iTargetKeywordListId = Keyword_List_Helper_GetKeywordListIdFromKeywordList(OutputInput_Interface_cmbValue1Output_List_Get)
                Keyword_List_Interface_cmbKeyword_List_FillOption()
            Else : iTargetKeywordListId = Keyword_Keyword_Helper_GetKeywordListId(OutputInput_Interface_cmbValue1Output_List_Get)
            End If
        ElseIf OutputInput_Interface_cmbCommandOutput_Get() = "Url List" Then
            If Not Contact_List_Helper_IsContactListNameAvailable(OutputInput_Interface_cmbValue1Output_List_Get) Then
                ' This helper returns the new contact list id directly, unlike the keyword path,
                ' which looks the id up after creating the list.
                iTargetContactListId = Contact_List_Helper_CreateNewContactList(OutputInput_Interface_cmbValue1Output_List_Get)
                Contact_List_Interface_cmbContactListName_FillOption()
            Else : iTargetContactListId = Contact_List_Helper_GetContactListId(OutputInput_Interface_cmbValue1Output_List_Get)
            End If
        End If
        ' Writing needs iTargetKeywordListId and iTargetCategoryId set above. Clearing the box
        ' afterwards also resets its line label through TextChanged.
        OutputInputImport_Process_Start()
        OutputInput_Interface_txtOutputInput_Fill("")
        If OutputInput_Interface_cmbCommandOutput_Get() = "Import To Keyword List" Then
            Keyword_Keyword_Process_Fill()
        ElseIf OutputInput_Interface_cmbCommandOutput_Get() = "Url List" Then
            Contact_List_Process_Fill()
        End If
    End Sub

#End Region

#Region " Output Input - Process "

    Public Sub OutputInputImport_Process_Init()
        ' Must run before any bad-list check, since IsInBadList filters on this id.
        iGeneralBadListId = OutputInputImport_Helper_GetGeneralBadListId()
        OutputInput_Interface_cmbCommandOutput_FillOption()
    End Sub

    Public Sub OutputInputImport_Process_Start()
        OutputInputImport_Process_Write()
    End Sub

    Public Sub OutputInputImport_Process_PopulateOption()
        ' Lists the contact list names of the current category, the same query as the "Url List"
        ' branch of FillValue.
        OutputInput_Interface_cmbValue1Output_List_Clear()

        Dim sSql As String
        sSql = "SELECT sContactListName FROM tblContactList WHERE iCategoryId = " & iCurCategoryId & " ORDER BY sContactListName"
        Db_Data_Execute("Select", sSql)
        For i = 0 To mDb.dtQuery.Rows.Count - 1
            OutputInput_Interface_cmbValue1Output_List_Add(mDb.dtQuery.Rows(i)("sContactListName"))
        Next
    End Sub


    Public Sub OutputInputImport_Process_GetInput()
        ' The source is txtUrl, not the output box. Split never returns Nothing: an empty box
        ' yields a one-item array holding "", which passes the Nothing check in GetRootUrlList.
        modCommon.Array_Clear(asInput)
        ' Lines end in vbCrLf, or in vbLf where the text box joins typed lines with it. The Trim
        ' here applies to the whole text, not to each item.
        asInput = Keyword_Keyword_Interface_txtUrl_Get.Trim.Split({vbCrLf, vbLf}, StringSplitOptions.None)
    End Sub

    Public Sub OutputInputImport_Process_GetInputFromResearch()
        modCommon.Array_Clear(asInput)
        ' Only checked rows whose sUrl is not blank are taken. The value is added as stored,
        ' without trimming.
        For l As Int32 = 0 To dgFindContact.Rows.Count - 1
            If dgFindContact.Rows(l).Cells("bSelected").Value = True Then
                If dgFindContact.Rows(l).Cells("sUrl").Value.ToString.Trim.Length > 0 Then
                    modCommon.Array_Add(asInput, dgFindContact.Rows(l).Cells("sUrl").Value)
                End If
            End If
        Next
    End Sub


    Public Function OutputInputImport_Process_GetRootUrlList() As Boolean

        ' False stops with a message when no input array exists.
        If IsNothing(asInput) Then
            MsgBox("Empty Input, Exiting") : Return False
        End If
        OutputInputImport_Process_GetRootUrlList = True
        modCommon.Array_Clear(asRootUrlList)
        For l As Int32 = 0 To asInput.Length - 1
            If asInput(l).Trim.Length > 0 Then
                asInput(l) = asInput(l).Replace("http://", "")
                asInput(l) = asInput(l).Replace("https://", "")
                asInput(l) = asInput(l).Replace("www.", "")
            End If
            ' Blank lines skip the stripping but are still copied, so positions line up with
            ' asInput.
            modCommon.Array_Add(asRootUrlList, asInput(l))
        Next
        If IsNothing(asRootUrlList) Then OutputInputImport_Process_GetRootUrlList = False : MsgBox("No Root Url Result")
    End Function

    Public Function OutputInputImport_Process_GetGood() As Boolean
        OutputInputImport_Process_GetGood = True

        modCommon.Array_Clear(asGood)

        ' Runs one query per root URL against the tblContact rows in the bad-list category,
        ' comparing the value exactly as stored, untrimmed.
        For k As Integer = 0 To asRootUrlList.Length - 1
            If Not OutputInputImport_Helper_IsInBadList(asRootUrlList(k)) Then
                modCommon.Array_Add(asGood, asRootUrlList(k))
            End If
        Next
        If IsNothing(asGood) Then OutputInputImport_Process_GetGood = False : MsgBox("No Good Result")
    End Function

    Public Function OutputInputImport_Process_GetNew() As Boolean
        OutputInputImport_Process_GetNew = True
        ' Also discards the asOutput buffer that Data_Add fills.
        asOutput = Nothing
        Dim lRecordOutputInput As Int64
        lRecordOutputInput = 0

        modCommon.Array_Clear(asNew)

        For k As Integer = 0 To asRootUrlList.Length - 1
            ' Entries are added only when the command text is exactly "Import To Keyword List" or
            ' "Url List", untrimmed. Any other command leaves asNew empty and shows "No New Result".
            If cmbCommandOutput.Text = "Import To Keyword List" Then
                ' The existence check uses the trimmed value, but the untrimmed value is what gets
                ' stored in asNew.
                If Not Keyword_Keyword_Helper_IsKeywordAvailable(asRootUrlList(k).Trim) Then
                    modCommon.Array_Add(asNew, asRootUrlList(k))
                End If
            ElseIf cmbCommandOutput.Text = "Url List" Then
                If Not Contact_Contact_Helper_IsUrlAvailable(asRootUrlList(k).Trim) Then
                    modCommon.Array_Add(asNew, asRootUrlList(k))
                End If
            End If
        Next

        If IsNothing(asNew) Then OutputInputImport_Process_GetNew = False : MsgBox("No New Result")
    End Function

    Public Function OutputInputImport_Process_GetUnique() As Boolean
        Dim oUnique As IEnumerable(Of String)

        OutputInputImport_Process_GetUnique = True
        ' Returns True without touching asUnique when asNew is Nothing. asUnique then keeps
        ' whatever value it held before, and that value is what gets sorted and shown next.
        If IsNothing(asNew) Then Exit Function

        modCommon.Array_Clear(asUnique)

        ' Distinct uses default string equality, which is case-sensitive, so "a.com" and "A.com"
        ' both stay. The first occurrence of each value is kept in its original order.
        oUnique = asNew.Distinct()
        asUnique = oUnique.ToArray

        If IsNothing(asUnique) Then OutputInputImport_Process_GetUnique = False : MsgBox("No Unique Result")
    End Function

    Public Sub OutputInputImport_Process_GetUniqueSort()
        ' Sorts in place with the default culture-aware comparer. asUnique must not be Nothing,
        ' because Array.Sort throws on a null array.
        Array.Sort(asUnique)
    End Sub

    Public Function OutputInputImport_Helper_IsAvailable(ByVal sInput As String) As Boolean
        OutputInputImport_Helper_IsAvailable = False
        Dim sSql As String
        ' Only the command text "Url" runs the lookup. Any other command returns False without
        ' querying.
        If OutputInput_Interface_cmbCommandOutput_Get() = "Url" Then

            ' Single quotes are doubled so the URL stays inside the SQL literal. The row must
            ' match the current category and the current country.
            sSql = "SELECT * FROM tblContact INNER JOIN tblCategory ON tblContact.iCategoryId = tblCategory.iCategoryId WHERE sUrl = '" & Replace(sInput, "'", "''") & "' AND tblCategory.iCategoryId = " & iCurCategoryId & " AND iCountryId = " & iCurCountryId
            Db_Data_Execute("Select", sSql)

            If mDb.dtQuery.Rows.Count > 0 Then
                OutputInputImport_Helper_IsAvailable = True
            End If
        End If
    End Function

    Public Function OutputInputImport_Helper_GetGeneralBadListId() As Int64
        OutputInputImport_Helper_GetGeneralBadListId = -1
        Dim sSql As String
        sSql = "SELECT iCategoryId FROM tblCategory WHERE sCategory = 'General-BadList'"
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            ' Takes the first matching row. The default of -1 remains when no category is named
            ' 'General-BadList'.
            OutputInputImport_Helper_GetGeneralBadListId = mDb.dtQuery.Rows(0)("iCategoryId")
        End If
    End Function

    Public Function OutputInputImport_Helper_IsInBadList(ByVal sUrl As String) As Boolean
        OutputInputImport_Helper_IsInBadList = False
        Dim sSql As String

        ' The URL is matched exactly, with quotes doubled, against contacts whose category is the
        ' bad-list category.
        sSql = "SELECT sUrl FROM tblContact WHERE sUrl = '" & Replace(sUrl, "'", "''") & "' AND iCategoryId = " & iGeneralBadListId
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then OutputInputImport_Helper_IsInBadList = True
    End Function

    Public Sub OutputInputImport_Process_Write()
        Dim sSql As String

        ' Walks asInput as GetInput left it, not the filtered pipeline arrays. Only the
        ' keyword-list command writes anything, one INSERT per line for which IsKeywordAvailable2
        ' returns False for the target list.
        For l As Int32 = 0 To asInput.Count - 1
            If OutputInput_Interface_cmbCommandOutput_Get() = "Import To Keyword List" Then
                If Not Keyword_Keyword_Helper_IsKeywordAvailable2(iTargetKeywordListId, asInput(l)) Then
                    sSql = "INSERT INTO tblKeyword(iCategoryId,iKeywordListId,sKeyword) VALUES(" & iTargetCategoryId & "," & iTargetKeywordListId & ",'" & Replace(asInput(l), "'", "''") & "')"
                    Db_Data_Execute("Insert", sSql)
                End If
            End If
        Next

    End Sub

    Public Sub OutputInput_Interface_lblLineOutputInput_Fill()
        Dim asArray As String()
        ' Passing a String where Split expects Char uses only its first character, vbCr, so the
        ' count equals the number of line breaks. "a", CrLf, "b" gives 1, the same text with a
        ' trailing CrLf gives 2, and empty text gives 0.
        asArray = OutputInput_Interface_txtOutputInput_Get.Split(vbCrLf)
        lblLineOutputInput.Text = asArray.Length - 1 & " Line(s)"
    End Sub

#End Region

#End Region

#End Region

#Region " Message List "


    Private Sub cmbMessageList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMessageList.SelectedIndexChanged
        ' Resolves the selected name to an id, then reloads every message field from that row.
        iCurMessageListId = MessageList_Helper_GetMessageListId(MessageList_Interface_cmbMessageList_Get())
        MessageList_Process_Fill()
    End Sub

#Region " Message List - Controls "

    Private Sub btnGoMessageList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoMessageList.Click
        ' Empty command text shows a message. Any text not listed here does nothing.
        If MessageList_Interface_CmbCommandMessageList_Get() = "" Then
            MsgBox("Empty Command")
            Exit Sub
        ElseIf MessageList_Interface_CmbCommandMessageList_Get() = "Add" Then
            MessageList_Logic_Add()
        ElseIf MessageList_Interface_CmbCommandMessageList_Get() = "Update" Then
            MessageList_Logic_Update()
        ElseIf MessageList_Interface_CmbCommandMessageList_Get = "Delete" Then
            MessageList_Logic_Delete()
        ElseIf MessageList_Interface_CmbCommandMessageList_Get() = "Clear" Then
            MessageList_Logic_Clear()
        ElseIf MessageList_Interface_CmbCommandMessageList_Get() = "Refresh" Then
            MessageList_Logic_Refresh()
        End If
    End Sub


    Private Sub btnSetMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetMessage.Click
        MessageList_Process_UpdateMessageListId()
    End Sub
#End Region

#Region " Message List - Logic "

    Public Sub MessageList_Logic_Add()
        ' When the helper returns True, the name already exists and nothing is added. Otherwise
        ' the list is saved, the name combo is refilled, and the fields are reloaded.
        If MessageList_Helper_IsMessageListNameAvailable(MessageList_Interface_cmbMessageList_Get()) Then MsgBox("Message List is Already Available") : Exit Sub
        MessageList_Process_Add()
        MessageList_Interface_cmbMessageList_FillOption()
        MessageList_Process_Fill()
    End Sub
    Public Sub MessageList_Logic_Update()
        MessageList_Process_Update()
        MessageList_Interface_cmbMessageList_FillOption()
    End Sub
    Public Sub MessageList_Logic_Delete()
        ' The id is taken from the combo text before the confirmation, so answering No still
        ' leaves iCurMessageListId changed.
        iCurMessageListId = MessageList_Helper_GetMessageListId(MessageList_Interface_cmbMessageList_Get())
        If MsgBox("Are You Sure ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        MessageList_Process_Delete()
        MessageList_Process_Clear()
        MessageList_Interface_cmbMessageList_FillOption()
    End Sub

    Public Sub MessageList_Logic_Init()
        ' The order matters: the id starts at -1, the combos are filled, Set replaces the id with
        ' the stored one, and Fill then loads that row.
        iCurMessageListId = -1
        MessageList_Interface_CmbCommandMessageList_FillOption()
        MessageList_Interface_cmbMessageList_FillOption()
        MessageList_Logic_Set() ''Get CurMessageList in tblValue
        MessageList_Process_Fill()
    End Sub
    Public Sub MessageList_Logic_Clear()
        MessageList_Process_Clear()
    End Sub
    Public Sub MessageList_Logic_Refresh()
        iCurMessageListId = MessageList_Helper_GetMessageListId(MessageList_Interface_cmbMessageList_Get())
        MessageList_Process_Fill()
    End Sub

    Public Sub MessageList_Logic_Set()
        sSql = "SELECT iValue FROM tblValue WHERE sCategory = 'Message' AND sGroup = 'Setting' AND sDesc = 'MessageListId'"
        ' Reads the id stored under Message/Setting/MessageListId in tblValue.
        iCurMessageListId = mDb.Db_GetDataLong(0, sSql, "iValue")

    End Sub

    Public Sub MessageList_Process_Fill()
        ' Every field comes from the first row of dtMessage. When no row matched, GetField returns
        ' Nothing for each one.
        MessageList_Data_Open()
        MessageList_Interface_cmbMessageList_Fill(MessageList_Data_GetField("sMessageListName"))
        MessageList_Message_Interface_txtNameMessage_Fill(MessageList_Data_GetField("sName"))
        MessageList_Message_Interface_txtLastNameMessage_Fill(MessageList_Data_GetField("sLastName"))
        MessageList_Message_Interface_txtCompanyMessage_Fill(MessageList_Data_GetField("sCompany"))
        MessageList_Message_Interface_txtPhoneMessage_Fill(MessageList_Data_GetField("sPhone"))
        MessageList_Message_Interface_txtEmailMessage_Fill(MessageList_Data_GetField("sEmail"))
        MessageList_Message_Interface_txtAddressMessage_Fill(MessageList_Data_GetField("sAddress"))
        MessageList_Message_Interface_txtCityMessage_Fill(MessageList_Data_GetField("sCity"))
        MessageList_Message_Interface_txtZipMessage_Fill(MessageList_Data_GetField("sZip"))
        MessageList_Message_Interface_txtStateMessage_Fill(MessageList_Data_GetField("sState"))
        MessageList_Message_Interface_txtCountryMessage_Fill(MessageList_Data_GetField("sCountry"))
        MessageList_Message_Interface_txtSubjectMessage_Fill(MessageList_Data_GetField("sSubject"))
        MessageList_Message_Interface_txtUrlMessage_Fill(MessageList_Data_GetField("sUrl"))
        MessageList_Message_Interface_txtMessageMessage_Fill(MessageList_Data_GetField("sMessage"))
    End Sub

#End Region

#Region " Message List - Data "
    Public Sub MessageList_Data_Open()
        ' The id is joined into the SQL as a number. The -1 set at init selects only a row whose
        ' id is -1.
        sSql = "SELECT * FROM tblMessageList where iMessageListId = " & iCurMessageListId

        ' Fills the form's dtMessage table, which GetField reads, so message data is kept apart
        ' from mDb.dtQuery.
        mDb.Db_Data_Execute2("Select", sSql, dtMessage)
    End Sub

    Public Function MessageList_Data_GetField(ByVal sField As String) As String
        ' With no rows, the function exits and returns Nothing.
        If dtMessage.Rows.Count = 0 Then Exit Function
        ' ToString turns a DBNull field into an empty string.
        Return dtMessage.Rows(0)(sField).ToString
    End Function
#End Region


#End Region

End Class
