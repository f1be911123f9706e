' Manages named message lists for frmContactPro, and also copies data between categories. The
' form's message text boxes and list-name combo are read and set through small Get/Fill wrappers.
' The Database Process subs turn those values into INSERT, UPDATE and DELETE statements against
' tblMessageList, tblMessage and tblValue, each run through Db_Data_Execute. Every select leaves
' its rows in mDb.dtQuery, which the code reads right after the call, so a result must be used or
' copied before the next query runs. iCurCategoryId and iCurMessageListId are shared state: Add
' sets iCurMessageListId, while Update, Delete and UpdateMessageListId act on whatever it holds. A
' separate move routine copies the current category's contact lists and keywords into
' iTargetCategoryId.
Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of the thirteen message text boxes maps to one tblMessageList column. It is read by its
    ''' own _Get function when a row is added or updated, and set by the matching _Fill sub.
    ''' </summary>
    Friend WithEvents txtCountryMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtAddressMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtZipMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtStateMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtCityMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtLastNameMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtSubjectMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtPhoneMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtCompanyMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtUrlMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtNameMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtMessageMessage As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The trimmed text of this combo is the list name stored in sMessageListName, and it is also
    ''' used to look the list's id back up after an insert.
    ''' </summary>
    Friend WithEvents cmbMessageList As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the command words Add, Update, Delete, Clear and Refresh, added by
    ''' MessageList_Interface_CmbCommandMessageList_FillOption; its Text is what the command getter
    ''' returns.
    ''' </summary>
    Friend WithEvents cmbCommandMessageList As System.Windows.Forms.ComboBox

#Region "Codes By Hand"

    ''' <summary>
    ''' Count shown as a number followed by " Record(s) ", so 12 gives "12 Record(s) ".
    ''' </summary>
    Private lLocalRecordCount As Long

#End Region

#Region "Message List Module"

#Region "Global Instance"
#End Region


#Region "Database Process"
    ''' <summary>
    ''' Inserts a full tblMessageList row under iCurCategoryId, built from the combo name and all
    ''' thirteen text boxes, then sets iCurMessageListId by looking the new row up by name.
    ''' </summary>
    Sub MessageList_Process_Add()

        Dim sSql As String

        ' Each text value is escaped by Common_Helper_SqlText and wrapped in quotes, while
        ' iCurCategoryId goes in unquoted as a number. The column list and the VALUES list must
        ' stay in the same order when a field is added.
        sSql = "INSERT INTO tblMessageList(iCategoryId,sMessageListName,sName,sLastName,sCompany,sPhone,sEmail,sAddress,sCity,sZip,sState,sCountry,sSubject,sUrl,sMessage) VALUES(" & _
            iCurCategoryId & ",'" & _
            Common_Helper_SqlText(MessageList_Interface_cmbMessageList_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtNameMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtLastNameMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtCompanyMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtPhoneMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtEmailMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtAddressMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtCityMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtZipMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtStateMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtCountryMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtSubjectMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtUrlMessage_Get()) & "','" & _
            Common_Helper_SqlText(MessageList_Message_Interface_txtMessageMessage_Get()) & "')"

        Db_Data_Execute("Insert", sSql)

        ' The insert gives back no key, so the id is re-read by name. That lookup is not filtered
        ' by category and takes the first row, so if two lists share a name the id may belong to
        ' the other one; if nothing is found it is -1.
        iCurMessageListId = MessageList_Helper_GetMessageListId(MessageList_Interface_cmbMessageList_Get())

    End Sub

    ''' <summary>
    ''' Rewrites the name and the thirteen message fields of the row whose id is iCurMessageListId,
    ''' leaving iCategoryId as it was. If iCurMessageListId matches no row, the statement affects
    ''' zero rows.
    ''' </summary>
    Sub MessageList_Process_Update()

        Dim sSql As String

        sSql = "UPDATE tblMessageList SET " & _
            "sMessageListName = '" & Common_Helper_SqlText(MessageList_Interface_cmbMessageList_Get()) & "', " & _
            "sName = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtNameMessage_Get()) & "'," & _
            "sLastName = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtLastNameMessage_Get()) & "'," & _
            "sCompany = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtCompanyMessage_Get()) & "'," & _
            "sPhone = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtPhoneMessage_Get()) & "'," & _
            "sEmail = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtEmailMessage_Get()) & "'," & _
            "sAddress = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtAddressMessage_Get()) & "'," & _
            "sCity = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtCityMessage_Get()) & "'," & _
            "sZip = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtZipMessage_Get()) & "'," & _
            "sState = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtStateMessage_Get()) & "'," & _
            "sCountry = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtCountryMessage_Get()) & "'," & _
            "sSubject = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtSubjectMessage_Get()) & "'," & _
            "sUrl = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtUrlMessage_Get()) & "'," & _
            "sMessage = '" & Common_Helper_SqlText(MessageList_Message_Interface_txtMessageMessage_Get()) & "'" & _
            " WHERE iMessageListId = " & iCurMessageListId

        Db_Data_Execute("Update", sSql)

    End Sub

    ''' <summary>
    ''' Stores the current list id in the tblValue row identified by category Message, group Setting
    ''' and description MessageListId. This is an UPDATE only, so nothing is stored unless that row
    ''' already exists.
    ''' </summary>
    Sub MessageList_Process_UpdateMessageListId()

        Dim sSql As String

        sSql = "UPDATE tblValue SET " & _
            "iValue = " & iCurMessageListId & " " & _
            "WHERE sCategory = 'Message' " & _
            "AND sGroup = 'Setting' " & _
            "AND sDesc = 'MessageListId'"

        Db_Data_Execute("Update", sSql)

    End Sub

    Sub MessageList_Process_Delete()

        ' Messages belonging to the list are removed before the list row itself, so no tblMessage
        ' row is left pointing at a deleted id. iCurMessageListId is not reset afterwards.
        sSql = "DELETE FROM tblMessage WHERE iMessageListId = " & iCurMessageListId

        Db_Data_Execute("Delete", sSql)

        sSql = "DELETE FROM tblMessageList WHERE iMessageListId = " & iCurMessageListId

        Db_Data_Execute("Delete", sSql)

    End Sub

    ''' <summary>
    ''' Empties the combo's typed text first and then its item list, leaving no name for a following
    ''' Add or Update to use.
    ''' </summary>
    Sub MessageList_Process_Clear()

        MessageList_Interface_cmbMessageList_Fill("")

        MessageList_Interface_cmbMessageList_Clear()

    End Sub
#End Region

#Region "Helper"
    ''' <summary>
    ''' Returns the id of the first tblMessageList row whose name matches exactly, or -1 when none
    ''' does. For example, asking for "Leads" with no such row gives -1.
    ''' </summary>
    Function MessageList_Helper_GetMessageListId(ByVal sMessageListName As String) As Long

        Dim iMessageListId As Long

        iMessageListId = -1

        Dim sSql As String

        sSql = "SELECT iMessageListId FROM tblMessageList WHERE sMessageListName = '" & Common_Helper_SqlText(sMessageListName) & "'"

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            iMessageListId = mDb.dtQuery.Rows(0).Item("iMessageListId")
        End If

        MessageList_Helper_GetMessageListId = iMessageListId

    End Function

    ''' <summary>
    ''' Reverse lookup of MessageList_Helper_GetMessageListId: returns the name stored for the id,
    ''' or the text "-1" when no row matches.
    ''' </summary>
    Function MessageList_Helper_GetMessageListName(ByVal iMessageListId As Long) As String

        Dim sMessageListName As String

        ' Assigning the number -1 to a String converts it to the text "-1", which is what callers
        ' get when the id is not found.
        sMessageListName = -1

        Dim sSql As String

        sSql = "SELECT sMessageListName FROM tblMessageList WHERE iMessageListId = " & iMessageListId

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            sMessageListName = mDb.dtQuery.Rows(0).Item("sMessageListName")
        End If

        MessageList_Helper_GetMessageListName = sMessageListName

    End Function

    ''' <summary>
    ''' Returns iFindMessageListId from the tblFindMessageList row with the largest
    ''' iFindMessageFormId, because the rows are sorted descending and only the first is read.
    ''' Returns -1 when the table is empty.
    ''' </summary>
    Function MessageList_Helper_GetNewMessageListId() As Long

        Dim iMessageListId As Long

        iMessageListId = -1

        Dim sSql As String

        sSql = "SELECT iFindMessageListId FROM tblFindMessageList ORDER BY iFindMessageFormId DESC"

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            iMessageListId = mDb.dtQuery.Rows(0).Item("iFindMessageListId")
        End If

        MessageList_Helper_GetNewMessageListId = iMessageListId

    End Function

    ''' <summary>
    ''' Returns True when at least one tblMessageList row already has this exact name, in any
    ''' category, and False when none has.
    ''' </summary>
    Function MessageList_Helper_IsMessageListNameAvailable(ByVal sMessageListName As String) As Boolean

        Dim bResult As Boolean

        bResult = False

        Dim sSql As String

        sSql = "SELECT sMessageListName FROM tblMessageList WHERE sMessageListName = '" & Common_Helper_SqlText(sMessageListName) & "'"

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            bResult = True
        End If

        MessageList_Helper_IsMessageListNameAvailable = bResult

    End Function

    ''' <summary>
    ''' Returns True when any tblMessage row in the current category references the given list id.
    ''' Messages of other categories are not counted.
    ''' </summary>
    Function MessageList_Helper_IsMessageListNameApplied(ByVal iMessageListId As Integer) As Boolean

        Dim bResult As Boolean

        bResult = False

        Dim sSql As String

        sSql = "SELECT sUrl FROM tblMessage WHERE iMessageListId = " & iMessageListId & " AND iCategoryId = " & iCurCategoryId

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            bResult = True
        End If

        MessageList_Helper_IsMessageListNameApplied = bResult

    End Function

    ''' <summary>
    ''' Inserts a row that supplies only the category and name, then returns the new row's id, or -1
    ''' if the lookup finds nothing.
    ''' </summary>
    Function MessageList_Helper_CreateNewMessageList(ByVal sMessageListName As String) As Long

        Dim iMessageListId As Long

        iMessageListId = -1

        Dim sSql As String

        sSql = "INSERT INTO tblMessageList(iCategoryId,sMessageListName) VALUES(" & _
            iCurCategoryId & ",'" & _
            Common_Helper_SqlText(sMessageListName) & "')"

        Db_Data_Execute("Insert", sSql)

        ' Unlike MessageList_Helper_GetMessageListId, this lookup is filtered by both name and
        ' current category, which narrows the match when names repeat across categories.
        sSql = "SELECT iMessageListId FROM tblMessageList WHERE sMessageListName = '" & Common_Helper_SqlText(sMessageListName) & "' AND iCategoryId = " & iCurCategoryId

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            iMessageListId = mDb.dtQuery.Rows(0).Item("iMessageListId")
        End If

        MessageList_Helper_CreateNewMessageList = iMessageListId

    End Function

    ''' <summary>
    ''' Makes any value usable inside a single-quoted SQL literal.
    ''' </summary>
    Function Common_Helper_SqlText(ByVal oValue As Object) As String

        ' Concatenating with an empty string turns Nothing into an empty string and other values
        ' into text. Each quote is then doubled, so O'Brien becomes O''Brien and stays inside the
        ' literal.
        Common_Helper_SqlText = CStr(oValue & "").Replace("'", "''")

    End Function
#End Region

#Region "Interface"
    'Interface - CmbCommandMessageList
    Sub MessageList_Interface_CmbCommandMessageList_Add(ByVal sValue As String)

        'Process
        cmbCommandMessageList.Items.Add(sValue)

    End Sub

    ''' <summary>
    ''' Sets only the visible text; it neither adds an item nor selects an existing one.
    ''' </summary>
    Sub MessageList_Interface_CmbCommandMessageList_Fill(ByVal sValue As String)

        cmbCommandMessageList.Text = sValue

    End Sub

    ''' <summary>
    ''' Appends the five commands in this order without clearing first, so calling it twice lists
    ''' every command twice.
    ''' </summary>
    Sub MessageList_Interface_CmbCommandMessageList_FillOption()
        'Process
        MessageList_Interface_CmbCommandMessageList_Add("Add")
        MessageList_Interface_CmbCommandMessageList_Add("Update")
        MessageList_Interface_CmbCommandMessageList_Add("Delete")
        MessageList_Interface_CmbCommandMessageList_Add("Clear")
        MessageList_Interface_CmbCommandMessageList_Add("Refresh")

    End Sub

    ''' <summary>
    ''' Returns the combo text as typed, untrimmed, unlike the message-list combo getter.
    ''' </summary>
    Function MessageList_Interface_CmbCommandMessageList_Get() As String

        MessageList_Interface_CmbCommandMessageList_Get = cmbCommandMessageList.Text

    End Function

    Sub MessageList_Interface_CmbCommandMessageList_Clear()

        'Process
        cmbCommandMessageList.Items.Clear()

    End Sub

    'Interface - CmbMessageList
    Sub MessageList_Interface_cmbMessageList_Add(ByVal sValue As String)

        'Process
        cmbMessageList.Items.Add(sValue)

    End Sub

    ''' <summary>
    ''' Sets the combo's text directly, so the name need not be one of its items.
    ''' </summary>
    Sub MessageList_Interface_cmbMessageList_Fill(ByVal sValue As String)

        cmbMessageList.Text = sValue

    End Sub

    ''' <summary>
    ''' Reloads the combo: the item list is cleared, then every sMessageListName in tblMessageList
    ''' is added. There is no category filter, and the order is whatever the query returns.
    ''' </summary>
    Private Sub MessageList_Interface_cmbMessageList_FillOption()
        'Process
        MessageList_Interface_cmbMessageList_Clear()

        Dim sSql As String

        sSql = "SELECT sMessageListName FROM tblMessageList "
        Db_Data_Execute("Select", sSql)
        Dim iCount As Integer

        ' The loop runs from 0 to Count - 1, so an empty table adds no items.
        For iCount = 0 To mDb.dtQuery.Rows.Count - 1

            MessageList_Interface_cmbMessageList_Add(mDb.dtQuery.Rows(iCount).Item("sMessageListName"))
        Next iCount

    End Sub

    ''' <summary>
    ''' Trimming means " Leads " and "Leads" produce the same name in every SQL statement and lookup
    ''' built from this value.
    ''' </summary>
    Function MessageList_Interface_cmbMessageList_Get() As String

        MessageList_Interface_cmbMessageList_Get = cmbMessageList.Text.Trim()

    End Function

    ''' <summary>
    ''' Removes the items only; the combo's Text is left as it was.
    ''' </summary>
    Sub MessageList_Interface_cmbMessageList_Clear()

        'Process

        cmbMessageList.Items.Clear()
    End Sub

    ' Interface - txtNameMessage
    Sub MessageList_Message_Interface_txtNameMessage_Fill(ByVal sValue As String)

        txtNameMessage.Text = sValue

    End Sub

    ''' <summary>
    ''' The text box getters return text exactly as typed, spaces included; quotes are escaped later
    ''' by Common_Helper_SqlText when the SQL is built.
    ''' </summary>
    Function MessageList_Message_Interface_txtNameMessage_Get() As String

        MessageList_Message_Interface_txtNameMessage_Get = txtNameMessage.Text

    End Function

    ' Interface - txtLastNameMessage
    Sub MessageList_Message_Interface_txtLastNameMessage_Fill(ByVal sValue As String)

        txtLastNameMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtLastNameMessage_Get() As String

        MessageList_Message_Interface_txtLastNameMessage_Get = txtLastNameMessage.Text

    End Function

    ' Interface - txtCompanyMessage
    Sub MessageList_Message_Interface_txtCompanyMessage_Fill(ByVal sValue As String)
        txtCompanyMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtCompanyMessage_Get() As String
        MessageList_Message_Interface_txtCompanyMessage_Get = txtCompanyMessage.Text
    End Function

    ' Interface - txtPhoneMessage
    Sub MessageList_Message_Interface_txtPhoneMessage_Fill(ByVal sValue As String)

        txtPhoneMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtPhoneMessage_Get() As String

        MessageList_Message_Interface_txtPhoneMessage_Get = txtPhoneMessage.Text

    End Function

    ' Interface - txtEmailMessage
    Sub MessageList_Message_Interface_txtEmailMessage_Fill(ByVal sValue As String)

        txtEmailMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtEmailMessage_Get() As String

        MessageList_Message_Interface_txtEmailMessage_Get = txtEmailMessage.Text

    End Function

    ' Interface - txtAddressMessage
    Sub MessageList_Message_Interface_txtAddressMessage_Fill(ByVal sValue As String)

        txtAddressMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtAddressMessage_Get() As String

        MessageList_Message_Interface_txtAddressMessage_Get = txtAddressMessage.Text

    End Function

    ' Interface - txtCityMessage
    Sub MessageList_Message_Interface_txtCityMessage_Fill(ByVal sValue As String)

        txtCityMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtCityMessage_Get() As String

        MessageList_Message_Interface_txtCityMessage_Get = txtCityMessage.Text

    End Function

    'Interface - txtZipMessage
    Sub MessageList_Message_Interface_txtZipMessage_Fill(ByVal sValue As String)

        txtZipMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtZipMessage_Get() As String

        MessageList_Message_Interface_txtZipMessage_Get = txtZipMessage.Text

    End Function

    ' Interface - txtStateMessage
    Sub MessageList_Message_Interface_txtStateMessage_Fill(ByVal sValue As String)

        txtStateMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtStateMessage_Get() As String

        MessageList_Message_Interface_txtStateMessage_Get = txtStateMessage.Text

    End Function

    ' Interface - txtCountryMessage
    Sub MessageList_Message_Interface_txtCountryMessage_Fill(ByVal sValue As String)

        txtCountryMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtCountryMessage_Get() As String

        MessageList_Message_Interface_txtCountryMessage_Get = txtCountryMessage.Text

    End Function

    ' Interface - txtSubjectMessage
    Sub MessageList_Message_Interface_txtSubjectMessage_Fill(ByVal sValue As String)

        txtSubjectMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtSubjectMessage_Get() As String

        MessageList_Message_Interface_txtSubjectMessage_Get = txtSubjectMessage.Text

    End Function

    ' Interface - txtUrlMessage
    Sub MessageList_Message_Interface_txtUrlMessage_Fill(ByVal sValue As String)

        txtUrlMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtUrlMessage_Get() As String

        MessageList_Message_Interface_txtUrlMessage_Get = txtUrlMessage.Text

    End Function

    ' Interface - txtMessageMessage
    Sub MessageList_Message_Interface_txtMessageMessage_Fill(ByVal sValue As String)

        txtMessageMessage.Text = sValue

    End Sub

    Function MessageList_Message_Interface_txtMessageMessage_Get() As String

        MessageList_Message_Interface_txtMessageMessage_Get = txtMessageMessage.Text

    End Function
#End Region

#End Region

#Region "Url Module"
#Region "Global Instance"
#End Region

#Region "Database Process"
#End Region

#Region "Helper"
#End Region

#Region "Interface"
    'Interface - txtUrl
    Sub Keyword_Keyword_Interface_txtUrl_Fill(ByVal sValue As String)

        ' The URL value is written to and read from txtOutputInput.
        txtOutputInput.Text = sValue

    End Sub

    Function Keyword_Keyword_Interface_txtUrl_Get() As String

        ' Trims the text and deletes apostrophes rather than doubling them, so " it's " comes back
        ' as "its".
        Keyword_Keyword_Interface_txtUrl_Get = txtOutputInput.Text.Trim().Replace("'", "")

    End Function
    'Interface - dgUrl
    Sub Keyword_Keyword_Interface_dgKeyword_Fill(ByVal sValue As String)

        dgKeyword.Refresh()

    End Sub

    'Interface - lblRecordCount
    Sub Keyword_Keyword_Interface_lblRecordCount_Fill()

        Dim sValue As String

        sValue = lLocalRecordCount & " Record(s) "

    End Sub

#End Region

#End Region


#Region "Category Record Count"

#Region "Interface"
    'Interface - lblRecordCount
    Sub Category_RecordCount_lblRecordCount_Fill()

        'Process
    End Sub

#End Region
#End Region


#Region "Common Module - cmbTypeCommon"

#Region "Event"
    ''' <summary>
    ''' Stops at once when Common_Move_Helper_IsValid fails; that function has already shown the
    ''' "Category Not Defined" message.
    ''' </summary>
    Private Sub cmbTypeCommon_Move_SelectedIndexChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs)

        If Common_Move_Helper_IsValid = False Then
            Exit Sub
        End If
    End Sub

#End Region

#End Region

#Region "Common Module - cmbKeywordContactListCommon"

#Region "Event"
    Private Sub cmbKeywordContactListCommon_Move_SelectedIndexChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs)
        Dim iTemp As Long
        iTemp = iCurCategoryId
        iCurCategoryId = iTargetCategoryId
        iCurCategoryId = iTemp

    End Sub

#End Region

#End Region


#Region "Common Module - btnImport"

#Region "Event"
    Private Sub btnImportKeyword_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs)

        ' Only a Yes answer goes on to the copy; No returns before anything is written.
        If MsgBox("Are You Sure ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Common_Move_Process_Import()
    End Sub
#End Region

#End Region

    ' Common Move Process
#Region "Common - Move Process"
    ''' <summary>
    ''' Runs the import setup before the search setup.
    ''' </summary>
    Sub Common_Move_Process_Init()

        FunctionImport_Process_Init()

        FunctionSearch_Process_Init()

    End Sub

    Sub Common_Move_Process_Prepare()
        ' A target contact list id of -1 shows a message and leaves the sub.
        If iTargetContactListId = -1 Then
            MsgBox("Invalid Target Url Type Id")
            Exit Sub
        End If

    End Sub
#End Region

    ' Common Move Process
#Region "Common - Move Process"

    ''' <summary>
    ''' Copies every contact list of iCurCategoryId into iTargetCategoryId. Each copy gets a newly
    ''' inserted list row plus the keywords of the source list, skipping any keyword text the target
    ''' category already has.
    ''' </summary>
    Sub Common_Move_Process_Import()

        Dim dtContactList As DataTable = New DataTable
        Dim dtKeyword As DataTable = New DataTable
        ' This local hides the form-level iTargetContactListId used by
        ' Common_Move_Process_Prepare, so that field is not changed here. It starts at 0, and when
        ' a lookup finds no row it keeps the previous list's id.
        Dim iTargetContactListId As Long
        Dim sSql As String

        sSql = "SELECT iContactListId,sContactListName FROM tblContactList WHERE iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        ' A copy is kept because every later Db_Data_Execute in the loop replaces mDb.dtQuery,
        ' which would otherwise overwrite the source lists being iterated.
        dtContactList = mDb.dtQuery.Copy

        Dim iList As Integer
        For iList = 0 To dtContactList.Rows.Count - 1

            ' The list is inserted under the target category without checking whether that name
            ' already exists there.
            sSql = "INSERT INTO tblContactList(iCategoryId,sContactListName) VALUES(" & iTargetCategoryId & ",'" & Common_Helper_SqlText(dtContactList.Rows(iList).Item("sContactListName")) & "')"
            Db_Data_Execute("Insert", sSql)

            ' Reads the new list's id by target category and name; if the name was already
            ' present, the first matching row is used.
            sSql = "SELECT iContactListId FROM tblContactList WHERE iCategoryId = " & iTargetCategoryId & " AND " & _
                "sContactListName = '" & Common_Helper_SqlText(dtContactList.Rows(iList).Item("sContactListName")) & "'"
            Db_Data_Execute("Select", sSql)
            If mDb.dtQuery.Rows.Count > 0 Then
                iTargetContactListId = mDb.dtQuery.Rows(0).Item("iContactListId")
            End If


            ' Keywords are taken by the source list's id and copied for the same reason as the
            ' list table, since the duplicate check below runs further queries.
            sSql = "SELECT * FROM tblKeyword WHERE iContactListId = " & dtContactList.Rows(iList).Item("iContactListId")
            Db_Data_Execute("Select", sSql)
            dtKeyword = mDb.dtQuery.Copy


            Dim iKeyword As Integer
            For iKeyword = 0 To dtKeyword.Rows.Count - 1
                ' The duplicate check is by target category and keyword text across all its lists,
                ' so a keyword already anywhere in the category is not inserted again.
                sSql = "SELECT * FROM tblKeyword WHERE iCategoryId = " & iTargetCategoryId & " AND " & _
                    "sKeyword = '" & Common_Helper_SqlText(dtKeyword.Rows(iKeyword).Item("sKeyword")) & "'"
                Db_Data_Execute("Select", sSql)

                If mDb.dtQuery.Rows.Count = 0 Then

                    ' A new keyword is attached to the list just created in the target category.
                    sSql = "INSERT INTO tblKeyword(iCategoryId,iContactListId,sKeyword) VALUES(" & iTargetCategoryId & "," & _
                        iTargetContactListId & ",'" & Common_Helper_SqlText(dtKeyword.Rows(iKeyword).Item("sKeyword")) & "')"
                    Db_Data_Execute("Insert", sSql)
                End If

            Next iKeyword
        Next iList
        dtContactList.Dispose()
        dtKeyword.Dispose()
    End Sub

    ''' <summary>
    ''' Returns True unless iTargetCategoryId is -1; in that case it shows "Category Not Defined"
    ''' and returns False.
    ''' </summary>
    Function Common_Move_Helper_IsValid() As Boolean

        'Process
        Common_Move_Helper_IsValid = True

        If iTargetCategoryId = -1 Then
            MsgBox("Category Not Defined")
            Common_Move_Helper_IsValid = False
            Exit Function
        End If

    End Function

#End Region

    ' Function Import KeywordUrl
#Region "Function - Import KeywordUrl"

#Region "Event"
    Private Sub btnBrowse_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs)

        dlgOpenFile.ShowDialog()

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        FunctionImport_Process_Save()

    End Sub

    Private Sub btnImport_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs)

        FunctionImport_Process_Import()
    End Sub
#End Region

#Region "Function - Import Process"
    ''' <summary>
    ''' Initialisation consists only of filling the import settings.
    ''' </summary>
    Sub FunctionImport_Process_Init()

        FunctionImport_Process_Fill()
    End Sub

    Sub FunctionImport_Process_Fill()

        Dim sSql As String

        ' Looks up the ImportPath setting in the Function group of tblValue; the rows are left in
        ' mDb.dtQuery.
        sSql = "SELECT sValue FROM tblValue WHERE sGroup = 'Function' AND sDesc = 'ImportPath'"

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then

        End If

    End Sub

    Sub FunctionImport_Process_Save()

        Dim sSql As String

        Db_Data_Execute("Update", sSql)

    End Sub


#End Region

#End Region

End Class
