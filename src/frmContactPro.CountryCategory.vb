' Lets a user pick a country and then one of that country's categories, edit the country list,
' keep a bookmarked country and category pair in tblValue, and keep a random number under the
' WinXTapCp registry key. The chosen country sets iCurCountryId. Category_Data_Open loads that
' country's categories into dtCategory, lCurIndexCategory picks a row, and that row sets
' iCurCategoryId, which the keyword and contact refreshes then use. Most helpers run their query
' through Db_Data_Execute and read the result from the shared mDb.dtQuery, often building it in
' the shared sSql, so each result has to be read before the next helper call replaces it.
' dtCountry must hold the current countries before a name is located in it, and the category index
' must be reset or re-found whenever the country changes.
Imports System.Data.OleDb
Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

#Region "Private Declaration"

    'Bookmark
    Private sCountString As String
    ''' <summary>
    ''' The source value is what was last read from or written to the registry UidValue, and the
    ''' local value is a freshly generated number; App_Registry_Helper_IsSourceAndLocalKeyValueEqual
    ''' compares the two.
    ''' </summary>
    Private sSourceRandomKeyValue As String
    Private sLocalRandomKeyValue As String
    ''' <summary>
    ''' Flags loaded from the BookMark rows of tblValue as 0 or 1; a nonzero iIsOn makes
    ''' Bookmark_Process_Init move to the bookmarked pair, and iIsFilterMode = 1 triggers the
    ''' filter-count update.
    ''' </summary>
    Private iIsOn As Integer
    Private iIsFilterMode As Integer
    ''' <summary>
    ''' Names of the bookmarked country and category, looked up from the bookmarked ids in
    ''' Bookmark_Process_Init.
    ''' </summary>
    Private sCurCategoryBookmark As String
    Private sCurCountryBookmark As String
    ''' <summary>
    ''' Bookmarked ids read from tblValue; a null iValue is stored as -1, which
    ''' Bookmark_Process_Init treats as no bookmark.
    ''' </summary>
    Private iCurCategoryIdBookmark As Long
    Private iCurCountryIdBookmark As Long

    'Country 
    Private iCurCountryId As Long
    ''' <summary>
    ''' A row index into dtCountry, not a country id; Country_Process_GoToCountry sets it and
    ''' Country_Process_DoFill reads the row at that index.
    ''' </summary>
    Private lCurIndexCountry As Long

    'Category
    Private iCurCategoryId As Long
    ''' <summary>
    ''' Name of the category in the current dtCategory row, set together with iCurCategoryId.
    ''' </summary>
    Private sCurCategory As String
    ''' <summary>
    ''' Row count of dtCategory, refreshed after each load so it matches the table just filled.
    ''' </summary>
    Private lRecordCountCategory As Long
    ''' <summary>
    ''' Holds the last category SELECT, so Category_Data_Requery can rerun it without rebuilding the
    ''' country filter.
    ''' </summary>
    Private sSqlCategory As String

    'Global
    Private sSql As String

#End Region

#Region "Account Interface"

    Public Sub App_Account_Interface_lblAccountDate_SetVisible(ByVal bVisible As Boolean)
        ' The link is shown or hidden as the caller decides.
        Me.lnkUpgradeAccount.Visible = bVisible
    End Sub

#End Region

#Region "Registry"

#Region "Registry Logic"

    ''' <summary>
    ''' Makes sure the registry value exists first, creating it and writing a new number on first
    ''' run, so the value cached here is not Nothing after a first start.
    ''' </summary>
    Public Sub App_Registry_Logic_Init()
        App_Registry_Logic_Go()
        sSourceRandomKeyValue = App_Registry_Process_GetSourceKeyValue()
    End Sub

    ''' <summary>
    ''' Generates a new number, runs the account string and submit-count steps, then writes the
    ''' number to the registry, so afterwards the source and local values are equal.
    ''' </summary>
    Public Sub App_Registry_Logic_GenerateNewUidAndUpdate()

        'Declare Local UID
        sLocalRandomKeyValue = App_Registry_Process_GenerateRandomKeyValue()

        sCountString = App_Account_Process_GenerateString()

        ' The account update runs before the registry write, so the stored number changes only
        ' after that step has run.
        App_Account_Process_UpdateSubmitCount()

        'Update The Registry With The Local UID
        sSourceRandomKeyValue = sLocalRandomKeyValue
        ' The Long from the generator is held as a String in both fields and written as a string
        ' value.
        App_Registry_Process_SetKeyValue(sSourceRandomKeyValue)

    End Sub

    ''' Registry Logic GO , Its check if the key is available exist or what
    Public Sub App_Registry_Logic_Go()
        '''Check the register is available, if it does not available
        If App_Registry_Helper_IsKeyAvailable() = False Then
            ' Creating the subkey alone does not create UidValue, so a value is generated and
            ' written next; without it App_Registry_Helper_IsKeyAvailable would keep returning
            ' False.
            App_Registry_Process_CreateKey()
            App_Registry_Logic_GenerateNewUidAndUpdate()
        End If
    End Sub

#End Region

#Region "Registry Process"

    ''' Create Key in Current User of the Registry
    Public Sub App_Registry_Process_CreateKey()
        ' CreateSubKey opens the subkey if it already exists, so calling this twice does no harm.
        My.Computer.Registry.CurrentUser.CreateSubKey("WinXTapCp")
    End Sub

    ''' Generate a Userid
    Public Function App_Registry_Process_GenerateRandomKeyValue() As Long
        ' Rnd gives a value from 0 up to but not including 1, so the result runs from 0 to 10000;
        ' for example 0.12341 * 10000 = 1234.1, and Ceiling makes it 1235.
        Return CInt(Math.Ceiling(Rnd() * 10000))
    End Function

    ''' Get The Localkey Value in the Registry And Return it
    Public Function App_Registry_Process_GetLocalKeyValue() As String
        ' Registry.GetValue returns the given default, Nothing here, when the value is absent and
        ' Nothing when the key is absent. The local and source readers read the same value.
        Return My.Computer.Registry.GetValue("HKEY_CURRENT_USER\WinXTapCp", "UidValue", Nothing)
    End Function

    '''GetSource Key Value and return it 
    Public Function App_Registry_Process_GetSourceKeyValue() As String
        Return My.Computer.Registry.GetValue("HKEY_CURRENT_USER\WinXTapCp", "UidValue", Nothing)
    End Function

    '''SetValue , put strintg value to register
    Public Sub App_Registry_Process_SetKeyValue(ByRef sValue As String)
        ' The parameter is ByRef but only read, so the caller's variable is not changed.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\WinXTapCp", "UidValue", sValue)
    End Sub

#End Region

#Region "Registry Helper"

    ''' Check if This Key Is Avaliable
    Public Function App_Registry_Helper_IsKeyAvailable() As Boolean
        ' Available means the UidValue value can be read, not just that the subkey exists.
        Dim Result As Boolean = True
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\WinXTapCp", "UidValue", Nothing) Is Nothing Then
            Result = False
        End If
        Return Result
    End Function

    '''check The source key And Local KEy
    Public Function App_Registry_Helper_IsSourceAndLocalKeyValueEqual() As Boolean
        Dim bResult As Boolean = False
        ' A plain string comparison; the two values are equal right after
        ' App_Registry_Logic_GenerateNewUidAndUpdate runs.
        If sSourceRandomKeyValue = sLocalRandomKeyValue Then bResult = True
        Return bResult
    End Function

#End Region

#End Region

#Region "Start Category"

#Region "Bookmark"

    Private Sub chkOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOn.CheckedChanged
        ' Each toggle is written to tblValue at once, so the stored flag follows the box.
        Bookmark_Process_UpdateCheckedChanged()
    End Sub

    Private Sub chkViewMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Bookmark_Process_ViewModeUpdateCheckedChanged()
    End Sub

    Private Sub btnBookmark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookmark.Click
        ' Stores the current country and category ids as the bookmark.
        Bookmark_Process_SetBookmark()
    End Sub

    Private Sub btnGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoTo.Click
        ' Country comes first because the category table is loaded for iCurCountryId.
        ' Country_Process_Fill resets lCurIndexCategory to 0, so the category must be located
        ' after it, and the second fill then shows that category. A name that is not found falls
        ' back to index 0.
        Country_Process_GoToCountry(Country_Helper_GetCountryNameFromId(iCurCountryIdBookmark))
        Country_Process_Fill()
        Category_Process_GoToCategory(Category_Helper_GetCategoryNameFromId(iCurCategoryIdBookmark))
        Category_Process_Fill()
    End Sub

    ''' <summary>
    ''' Loads the stored flags and ids first, then, when the bookmark is on, positions country and
    ''' category; an id of -1 leaves the index at the first row.
    ''' </summary>
    Public Sub Bookmark_Process_Init()

        Bookmark_Process_Fill()

        ''Fill Country based On Country Id
        If iIsOn = 1 Then

            If iCurCountryIdBookmark > -1 Then
                ' Country_Process_Fill below replaces iCurCountryId with the id of the located
                ' dtCountry row whenever dtCountry has rows.
                iCurCountryId = iCurCountryIdBookmark
                sCurCountryBookmark = Country_Helper_GetCountryNameFromId(iCurCountryIdBookmark)
                Country_Process_GoToCountry(Country_Helper_GetCountryNameFromId(iCurCountryIdBookmark))
                Country_Process_Fill()
            Else
                lCurIndexCountry = 0
            End If

            If iCurCategoryIdBookmark > -1 Then
                ' The category is located in dtCategory as loaded for the bookmarked country by
                ' the Country_Process_Fill call just above.
                sCurCategoryBookmark = Category_Helper_GetCategoryNameFromId(iCurCategoryIdBookmark)
                iCurCategoryId = iCurCategoryIdBookmark
                Category_Process_GoToCategory(Category_Helper_GetCategoryNameFromId(iCurCategoryIdBookmark))
                Category_Process_Fill()
            Else
                lCurIndexCategory = 0
            End If

        End If

        ''In Filter Mode , Update The Filter Count
        If iIsFilterMode = 1 Then
            ' Only filter mode needs the view-mode count refreshed.
            FindContact_Resize_Process_ViewMode()
        End If

    End Sub

    ''' <summary>
    ''' Reads four BookMark rows one at a time, each read straight after its query because the next
    ''' query replaces mDb.dtQuery. When a row is absent the field keeps its earlier value; a null
    ''' value becomes 0 for IsOn and -1 for the ids.
    ''' </summary>
    Public Sub Bookmark_Process_Fill()

        ''Get The IsOn Value
        sSql = "SELECT iValue FROM tblValue WHERE sGroup = 'BookMark' AND sDesc = 'IsOn'"
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            If IsDBNull(mDb.dtQuery.Rows(0)("iValue")) = False Then
                iIsOn = CInt(mDb.dtQuery.Rows(0)("iValue"))
            Else
                iIsOn = 0
            End If
            ' If this changes the box, chkOn_CheckedChanged fires and writes the value back to
            ' tblValue.
            Bookmark_Interface_chkOn_Fill(iIsOn <> 0)
        End If

        ''Get The CurCountryId ==================================================================
        sSql = "SELECT iValue FROM tblValue WHERE sGroup = 'BookMark' AND sDesc = 'CurCountry'"
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            If IsDBNull(mDb.dtQuery.Rows(0)("iValue")) = False Then
                iCurCountryIdBookmark = CLng(mDb.dtQuery.Rows(0)("iValue"))
            Else
                ' -1 marks no bookmarked country for the later checks and lookups.
                iCurCountryIdBookmark = -1
            End If
        End If

        ''Get The CurCategoryId ==================================================================
        sSql = "SELECT iValue FROM tblValue WHERE sGroup = 'BookMark' AND sDesc = 'CurCategory'"
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            If IsDBNull(mDb.dtQuery.Rows(0)("iValue")) = False Then
                iCurCategoryIdBookmark = CLng(mDb.dtQuery.Rows(0)("iValue"))
            Else
                iCurCategoryIdBookmark = -1
            End If
        End If

        ''BookMark Interface
        Bookmark_Interface_lblCurrentCategory_Fill(Country_Helper_GetCountryNameFromId(iCurCountryIdBookmark) & " , " & Category_Helper_GetCategoryNameFromId(iCurCategoryIdBookmark))

        ''Get The IsFilterMode ==================================================================
        sSql = "SELECT iValue FROM tblValue WHERE sGroup = 'BookMark' AND sDesc = 'IsFilterMode'"
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            ' Unlike the other reads, this value is converted without a DBNull check.
            iIsFilterMode = CInt(mDb.dtQuery.Rows(0)("iValue"))
        End If

        ''Fill Country Combo Based On CurCountryIdBookmark
        Country_Interface_CmbCountry_Fill(Country_Helper_GetCountryNameFromId(iCurCountryIdBookmark))

        ''Fill The Country Combo
        iCurCountryId = Country_Helper_GetCountryId(sCurCountryBookmark)
        Country_Process_Fill()

    End Sub

    ''Var Ischecked of chkOn used to get the state of chkOn

    Public Sub Bookmark_Process_UpdateCheckedChanged()
        ' CheckState is converted to Boolean: Unchecked (0) gives False, while Checked (1) and
        ' Indeterminate (2) give True, and 1 or 0 is then written.
        Dim sValue As String
        If Bookmark_Interface_chkOn_Get() = True Then
            sValue = 1
        Else
            sValue = 0
        End If
        Dim sQuery As String = "UPDATE tblValue SET iValue = " & sValue & " WHERE sGroup = 'Bookmark' AND sDesc = 'IsOn'"
        Db_Data_Execute("Update", sQuery)
    End Sub

    Public Sub Bookmark_Process_ViewModeUpdateCheckedChanged()
        Dim sValue As String
        Dim sQuery As String = "UPDATE tblValue SET iValue = " & sValue & " WHERE sGroup = 'Bookmark' AND sDesc = 'IsFilterMode'"
        Db_Data_Execute("Update", sQuery)
    End Sub

    ''' <summary>
    ''' Writes both current ids to their BookMark rows, then copies them into the bookmark fields so
    ''' btnGoTo uses the new pair without re-reading tblValue. The label is then rebuilt from the
    ''' combo texts as category then country.
    ''' </summary>
    Public Sub Bookmark_Process_SetBookmark()

        ''Update Bookmark Table
        Dim sQuery As String = "UPDATE tblValue SET iValue = " & iCurCountryId & " WHERE sGroup = 'BookMark' AND sDesc = 'CurCountry'"
        Db_Data_Execute("Update", sQuery)
        sQuery = "UPDATE tblValue SET iValue = " & iCurCategoryId & " WHERE sGroup = 'BookMark' AND sDesc = 'CurCategory'"
        Db_Data_Execute("Update", sQuery)
        iCurCountryIdBookmark = iCurCountryId
        iCurCategoryIdBookmark = iCurCategoryId

        ''Update Current Category label
        Bookmark_Interface_lblCurrentCategory_Fill(Category_Interface_CmbNameCategory_Get() & " ," & Country_Interface_CmbCountry_Get())

    End Sub

    Public Sub Bookmark_Interface_chkOn_Fill(ByVal bValue As Boolean)
        Me.chkOn.Checked = bValue
    End Sub

    ''' <summary>
    ''' The returned CheckState is converted to the Boolean result.
    ''' </summary>
    Public Function Bookmark_Interface_chkOn_Get() As Boolean
        ''1 : Checked, On
        ''0 : unchecked, Off
        Return Me.chkOn.CheckState
    End Function

    Public Sub Bookmark_Interface_lblCurrentCategory_Fill(ByVal sCurrentCategory As String)
        Me.lblCurrentCategory.Text = sCurrentCategory
    End Sub

    Public Function Bookmark_Interface_lblCurrentCategory_Get() As String
        ' Trimmed, so stray spaces around the shown text are dropped.
        Return Me.lblCurrentCategory.Text.Trim
    End Function

#End Region

#Region "Country"

    ''' <summary>
    ''' Locates the chosen name in dtCountry, looks up its id, then Country_Process_Fill resets the
    ''' category index and reloads that country's categories.
    ''' </summary>
    Private Sub cmbCountry_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCountry.SelectedIndexChanged
        ''Fill Necesary Information
        Country_Process_GoToCountry(Country_Interface_CmbCountry_Get())
        iCurCountryId = Country_Helper_GetCountryId(Country_Interface_CmbCountry_Get())

        Country_Process_Fill()
    End Sub

    Private Sub btnGoCountry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Takes the id from the typed or selected name, then refills.
        iCurCountryId = Country_Helper_GetCountryId(Country_Interface_CmbCountry_Get())
        Country_Process_Fill()
    End Sub

    Public Sub Country_Process_Init()
        ' With no country rows, Country_Process_DoFill leaves this at -1, and
        ' Category_Helper_IsValid then refuses category edits.
        iCurCountryId = -1
        Country_Process_Fill()
        Country_Process_FillOpt()

        Category_Process_Fill()
        Category_Process_FillOpt()

        ' Appends the edit commands; each call adds another copy.
        Country_Edit_Process_Init()
    End Sub

    Public Sub Country_Process_Fill()
        ' The old index belongs to the previous country's dtCategory and could be past the end of
        ' the new one, so it starts again at the first row.
        lCurIndexCategory = 0
        Country_Process_DoFill()
        ' DoFill has set iCurCountryId by now, so the categories shown belong to the selected
        ' country.
        Category_Process_Fill()
        Category_Process_FillOpt()
    End Sub


    Public Sub Country_Process_DoFill()
        ' Needs lCurIndexCountry below the row count; Country_Process_GoToCountry only sets 0 or a
        ' found index in the current dtCountry.
        If dtCountry.Rows.Count > 0 Then
            iCurCountryId = dtCountry.Rows(lCurIndexCountry)("iCountryId")
            Country_Interface_CmbCountry_Fill(dtCountry.Rows(lCurIndexCountry)("sCountry"))
        End If
    End Sub

    Public Sub Country_Process_FillOpt()
        ' The combo items come from their own query sorted by name, separate from dtCountry, so
        ' both must be refreshed after edits.
        Country_Interface_CmbCountry_Clear()
        Dim sQuery As String = "SELECT * FROM tblCountry ORDER BY sCountry"
        Db_Data_Execute("Select", sQuery)
        For i = 0 To mDb.dtQuery.Rows.Count - 1
            Country_Interface_CmbCountry_Add(mDb.dtQuery.Rows(i)("sCountry"))
        Next
    End Sub

    ''' <summary>
    ''' A linear search by exact name. With dtCountry sorted by name, for example A, B, C, the name
    ''' "B" gives index 1 and an unknown name gives 0, the first country.
    ''' </summary>
    Public Sub Country_Process_GoToCountry(ByVal sCountry As String)
        lCurIndexCountry = 0
        Dim iLoop As Integer
        For iLoop = 0 To dtCountry.Rows.Count - 1
            If dtCountry.Rows(iLoop)("sCountry") = sCountry Then
                lCurIndexCountry = iLoop
                Exit Sub
            End If
        Next
        ' Reached only when no row matched.
        lCurIndexCountry = 0
    End Sub

    Public Function Country_Helper_GetCountryId(ByVal sCountry As String) As Long
        Dim iReturn As Long = -1
        ' Doubling single quotes keeps a name such as Cote d'Ivoire inside the SQL literal; an
        ' absent name gives -1.
        Dim sQuery As String = "SELECT iCountryId FROM tblCountry WHERE sCountry = '" & Replace(sCountry, "'", "''") & "'"
        Db_Data_Execute("Select", sQuery)
        If mDb.dtQuery.Rows.Count > 0 Then
            iReturn = mDb.dtQuery.Rows(0)("iCountryId")
        End If
        Return iReturn
    End Function

    Public Function Country_Helper_GetCountryIdFromName(ByVal sValue As String) As Long
        Dim iReturn As Long = -1
        ' Same lookup as Country_Helper_GetCountryId, but it builds the query in the shared sSql
        ' and converts with CLng.
        sSql = "SELECT iCountryId FROM tblCountry WHERE sCountry = '" & Replace(sValue, "'", "''") & "'"
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            iReturn = CLng(mDb.dtQuery.Rows(0)("iCountryId"))
        End If
        Return iReturn
    End Function

    ''' <summary>
    ''' When no row matches, the function ends without a Return and so gives Nothing, which callers
    ''' see for an id of -1.
    ''' </summary>
    Public Function Country_Helper_GetCountryNameFromId(ByVal iValue As Long) As String
        sSql = "SELECT sCountry FROM tblCountry WHERE iCountryId = " & iValue
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            Return mDb.dtQuery.Rows(0)("sCountry")
        End If
    End Function

    Public Function Country_Helper_IsCountryAvailable(ByVal sCountry As String) As Boolean
        Dim bReturn As Boolean = False
        ' The shared table is cleared first, so the row count below reflects only this query.
        mDb.dtQuery.Clear()
        Dim sQuery As String = "SELECT sCountry FROM tblCountry WHERE sCountry = '" & Replace(sCountry, "'", "''") & "'"
        Db_Data_Execute("Select", sQuery)
        If mDb.dtQuery.Rows.Count > 0 Then
            bReturn = True
        End If
        Return bReturn
    End Function

    ''Check If Country Is Used Before
    Public Function Country_Helper_IsCountryUsed(ByVal sCountry As String) As Boolean
        ' A country counts as used when any tblCategory row refers to its id; a name not found
        ' gives id -1.
        Dim bReturn As Boolean = False
        Dim iId As Long = Country_Helper_GetCountryIdFromName(sCountry)
        Dim sQuery As String = "SELECT iCountryId FROM tblCategory WHERE iCountryId = " & iId
        Db_Data_Execute("Select", sQuery)
        If mDb.dtQuery.Rows.Count > 0 Then
            bReturn = True
        End If
        Return bReturn
    End Function

    Public Sub Country_Data_Init()
        cmCountry.Connection = mDb.cnDb
    End Sub

    ''' <summary>
    ''' The table is cleared first because DataAdapter.Fill adds rows to what is already there; the
    ''' result is sorted by name to match the combo order.
    ''' </summary>
    Public Sub Country_Data_Open()
        Dim sSqlCountry As String
        Country_Data_Clear()
        sSqlCountry = "SELECT * FROM tblCountry  ORDER by sCountry "
        cmCountry.Connection = mDb.cnDb
        cmCountry.CommandText = sSqlCountry
        daCountry.SelectCommand = cmCountry
        daCountry.SelectCommand.ExecuteNonQuery()
        daCountry.Fill(dtCountry)
    End Sub

    Public Sub Country_Data_Clear()
        dtCountry.Clear()
    End Sub

    Public Sub Country_Interface_CmbCountry_Clear()
        Me.cmbCountry.Items.Clear()
    End Sub

    Public Sub Country_Interface_CmbCountry_Add(ByVal sValue As String)
        Me.cmbCountry.Items.Add(sValue)
    End Sub

    Public Sub Country_Interface_CmbCountry_Fill(ByVal sValue As String)
        Me.cmbCountry.Text = sValue
    End Sub

    Public Function Country_Interface_CmbCountry_Get() As String
        ' Trimming means names are checked, inserted and renamed without leading or trailing
        ' spaces.
        Return Me.cmbCountry.Text.Trim
    End Function

    Private Sub btnGoCountryEdit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoCountryEdit.Click

        ' Runs the command whose text matches exactly; any other text does nothing.
        If Country_Edit_Interface_CmbCountryEdit_Get() = "" Then

            MsgBox("Empty Command, Please Select A Command")

        ElseIf Country_Edit_Interface_CmbCountryEdit_Get() = "Add" Then

            Country_Edit_Logic_Add()

        ElseIf Country_Edit_Interface_CmbCountryEdit_Get() = "Update" Then

            Country_Edit_Logic_Update()


        ElseIf Country_Edit_Interface_CmbCountryEdit_Get() = "Delete" Then

            Country_Edit_Logic_Delete()

        ElseIf Country_Edit_Interface_CmbCountryEdit_Get() = "Clear" Then

            Country_Edit_Logic_Clear()
        End If
    End Sub

    ''' <summary>
    ''' Checks the trial limit, rejects a duplicate name, clears the category, keyword and contact
    ''' panels, inserts, then reloads both the combo items and dtCountry. dtCountry must be reopened
    ''' before Country_Process_GoToCountry, or the new name would not be found and the first country
    ''' would be chosen.
    ''' </summary>
    Public Sub Country_Edit_Logic_Add()

        ''Register Mode, Check If it is Valid or Not
        If sAccountType = "Trial-Off" Then
            ' Only when sAccountType is "Trial-Off" can Mode_Helper_IsCountryValid stop the add.
            If Mode_Helper_IsCountryValid() = False Then
                Exit Sub
            End If
        End If

        ''Check The New Name is already available or not
        If Country_Helper_IsCountryAvailable(Country_Interface_CmbCountry_Get()) = True Then
            MsgBox("The Country Is Already Available, Please Select Another Name")
            Exit Sub
        End If

        ''IF the country name is available, Go Ahead Update the Categry List
        ''Clear The Category
        Category_Process_Clear()

        ''Clear Keyword List
        Keyword_List_Process_Edit_Clear()

        ''Clear The Keyword
        Keyword_Keyword_Process_Clear()

        ''Clear The Contact List
        Contact_List_Process_Clear()

        ''Clear The Contact
        Contact_Contact_Process_Clear()

        ' The insert reads the name from the combo text again, so that text must stay as it was
        ' checked above.
        Country_Edit_Process_Add()

        ''Refill Option
        Country_Process_FillOpt()

        ''Open The Data First
        Country_Data_Open()

        ''Get The New Country Id, Then Move To It
        iCurCountryId = Country_Helper_GetCountryId(Country_Interface_CmbCountry_Get())
        Country_Process_GoToCountry(Country_Interface_CmbCountry_Get())
        Country_Process_Fill()

    End Sub

    ''' <summary>
    ''' Renames the row with iCurCountryId to the typed text. The duplicate check also rejects an
    ''' unchanged name; for example "France" retyped as "France" is refused as already available.
    ''' </summary>
    Public Sub Country_Edit_Logic_Update()

        ''Check The New Name is already available or not
        If Country_Helper_IsCountryAvailable(Country_Interface_CmbCountry_Get()) = True Then
            ''If Yes Then Block Insert New Name
            MsgBox("The Country Is Already Available, Please Choose Another Name")
            Exit Sub
        End If

        ''IF the country name is aailable, Go Ahead Update the Categry List
        ''Update the country id
        Country_Edit_Process_Update()

        ''Refill Option
        Country_Process_FillOpt()
        Country_Data_Open()
        Country_Process_GoToCountry(Country_Interface_CmbCountry_Get())
        Country_Process_Fill()
    End Sub

    ''' <summary>
    ''' Usage is checked through the typed name, but the delete uses iCurCountryId. Answering No to
    ''' the confirmation leaves everything as it was.
    ''' </summary>
    Public Sub Country_Edit_Logic_Delete()

        ''Check the country is it being used or not
        If Country_Helper_IsCountryUsed(Country_Interface_CmbCountry_Get()) = True Then
            ''If yes then alert the user to delete alll of the related items first
            MsgBox("The Country Is In Use, Please Delete The Lists First")
            Exit Sub
        End If

        ''Alert the user this action cannot be undone && all of the data related will be deleted

        If MsgBox("Are You Sure, This Will Delete All The Data ?", vbYesNo) = vbNo Then
            Exit Sub
        End If

        ''Delete Country
        Country_Edit_Process_Delete()

        ' With the text emptied, Country_Process_GoToCountry finds no match and moves to the first
        ' country in the reloaded dtCountry.
        Country_Interface_CmbCountry_Fill("")
        Country_Process_FillOpt()
        Country_Data_Open()
        Country_Process_GoToCountry(Country_Interface_CmbCountry_Get())
        Country_Process_Fill()

    End Sub

    Public Sub Country_Edit_Logic_Clear()
        ' Only the combo text is emptied; the items and the database stay as they are.
        Country_Interface_CmbCountry_Fill("")
    End Sub

    ''' <summary>
    ''' Moves the current country's categories to the typed country, then refills so the category
    ''' list reflects the move.
    ''' </summary>
    Public Sub Country_Edit_Logic_MoveCategory()
        Country_Edit_Process_MoveCategory()
        Country_Process_Fill()
        Category_Process_FillOpt()
    End Sub

    Public Sub Country_Edit_Process_Init()
        ' These strings must match the texts tested in btnGoCountryEdit_Click_1.
        Country_Edit_Interface_CmbCountryEdit_Add("Add")
        Country_Edit_Interface_CmbCountryEdit_Add("Update")
        Country_Edit_Interface_CmbCountryEdit_Add("Delete")
        Country_Edit_Interface_CmbCountryEdit_Add("Clear")
    End Sub

    Public Sub Country_Edit_Process_Add()
        ' The name comes from the trimmed combo text with quotes doubled; the id is assigned by
        ' the database.
        Dim sQuery As String = "INSERT INTO tblCountry(sCountry) VALUES('" & Replace(Country_Interface_CmbCountry_Get(), "'", "''") & "')"
        Db_Data_Execute("Insert", sQuery)
    End Sub

    Public Sub Country_Edit_Process_Update()
        ' Renames by id, so the row stays the same and only its name changes.
        Dim sQuery As String = "UPDATE tblCountry SET sCountry = '" & Replace(Country_Interface_CmbCountry_Get(), "'", "''") & "' WHERE iCountryId = " & iCurCountryId
        Db_Data_Execute("Update", sQuery)
    End Sub

    Public Sub Country_Edit_Process_Delete()
        ' Deletes by iCurCountryId, the country last filled, not by the text now typed.
        sSql = "DELETE FROM tblCountry WHERE iCountryId = " & iCurCountryId
        Db_Data_Execute("Delete", sSql)
    End Sub


    Public Sub Country_Edit_Process_MoveCategory()
        Dim lCountryId As Long = Country_Helper_GetCountryId(Country_Interface_CmbCountry_Get())
        ' For example, with iCurCountryId = 3 and a typed name whose id is 7, every category of
        ' country 3 moves to 7; an unknown name gives 7's place to -1.
        Dim sQuery As String = "UPDATE tblCategory SET iCountryId = " & lCountryId & " WHERE iCountryId = " & iCurCountryId
        Db_Data_Execute("Update", sQuery)
    End Sub

    Public Sub Country_Edit_Interface_CmbCountryEdit_Add(ByVal sValue As String)
        Me.cmbCountryEdit.Items.Add(sValue)
    End Sub

    Public Sub Country_Edit_Interface_CmbCountryEdit_Fill(ByVal sValue As String)
        Me.cmbCountryEdit.Text = sValue
    End Sub

    Public Function Country_Edit_Interface_CmbCountryEdit_Get() As String
        ' Not trimmed, unlike the country combo, so the command text must match exactly.
        Return Me.cmbCountryEdit.Text
    End Function

    Public Sub Country_Edit_Interface_CmbCountryEdit_Clear()
        Me.cmbCountryEdit.Items.Clear()
    End Sub

#End Region

#Region "Category"

    ''' <summary>
    ''' Locates the chosen name in the current dtCategory, clears the contact list, then refills
    ''' with that index.
    ''' </summary>
    Private Sub cmbNameCategory_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNameCategory.SelectedIndexChanged
        ''Fill Nescessary

        Category_Process_GoToCategory(Category_Interface_CmbNameCategory_Get())

        ''Reset the contact list and contact
        Contact_List_Process_Clear()

        Category_Process_Fill()
    End Sub

    Public Sub Category_Process_Init()
        ' Options are loaded for iCurCountryId, so the country should be set first.
        Category_Process_FillOpt()
        Category_Edit_Process_Init()
    End Sub

    Public Sub Category_Process_FillOpt()
        Category_Interface_CmbNameCategory_Clear()
        ' Lists only the current country's categories, sorted by name.
        Dim sQuery As String = "SELECT sCategory FROM tblCategory WHERE iCountryId = " & iCurCountryId & " ORDER BY sCategory "
        Db_Data_Execute("Select", sQuery)
        For i = 0 To mDb.dtQuery.Rows.Count - 1
            Category_Interface_CmbNameCategory_Add(mDb.dtQuery.Rows(i)("sCategory"))
        Next
    End Sub

    Public Sub Category_Process_Fill()
        ' DoFill runs first so iCurCategoryId matches the shown row before the keyword, contact
        ' and import options are refreshed.
        Category_Process_DoFill()
        Category_RecordCount_lblRecordCountCategory_Fill()

        ''Because Its In The Same Category, all Related items Which Has
        ''Category Id to them will also needed to be refreshed
        Keyword_List_Interface_cmbKeyword_List_FillOption()
        Contact_List_Interface_cmbContactListName_FillOption()
        Keyword_Keyword_Process_Reset()

        ''Fill Keyword Based On CurCategoryId
        Keyword_Keyword_Process_Fill()
        Contact_List_Process_Fill()
        OutputInputImport_Process_PopulateOption()

    End Sub

    Public Sub Category_Process_DoFill()
        ' Reloads dtCategory for the current country; the index must be below the new row count.
        ' With no rows, iCurCategoryId and sCurCategory keep their previous values.
        Category_Process_Clear()
        Category_Data_Open()
        If dtCategory.Rows.Count > 0 Then
            sCurCategory = dtCategory.Rows(lCurIndexCategory)("sCategory")
            ''tiled the category current category
            Category_Interface_CmbNameCategory_Fill(dtCategory.Rows(lCurIndexCategory)("sCategory"))
            iCurCategoryId = CLng(dtCategory.Rows(lCurIndexCategory)("iCategoryId"))
        End If
    End Sub

    Public Sub Category_Process_Clear()
        ' Empties the shown category name and refreshes the count label.
        Category_Interface_CmbNameCategory_Fill("")
        Category_RecordCount_lblRecordCountCategory_Fill()
    End Sub

    ''' <summary>
    ''' Works like Country_Process_GoToCountry, but on dtCategory: an exact name match gives its
    ''' index, anything else gives 0.
    ''' </summary>
    Public Sub Category_Process_GoToCategory(ByVal sCategory As String)
        lCurIndexCategory = 0
        Dim iLoop As Integer
        For iLoop = 0 To dtCategory.Rows.Count - 1
            If dtCategory.Rows(iLoop)("sCategory") = sCategory Then
                lCurIndexCategory = iLoop
                Exit Sub
            End If
        Next
        lCurIndexCategory = 0
    End Sub

    Public Function Category_Helper_GetCurId() As Long

    End Function

    ''' <summary>
    ''' Checks the country first, then a duplicate name within that country; a message box explains
    ''' each refusal.
    ''' </summary>
    Public Function Category_Helper_IsValid() As Boolean
        Dim bReturn As Boolean = True
        If iCurCountryId = -1 Then
            MsgBox("Country Id Is Not Valid")
            bReturn = False
        ElseIf Category_Helper_IsCategoryAvailable(Category_Interface_CmbNameCategory_Get()) = True Then
            MsgBox("The Category Is Already Available, Please Select Another Name")
            bReturn = False
        Else
        End If
        Return bReturn
    End Function

    Public Function Category_Helper_GetCategoryIdFromName(ByVal sValue As String) As Long
        Dim iReturn As Long = -1
        ' Not limited to a country, so a name used in several countries gives the first matching
        ' id; none gives -1.
        Dim sQuery As String = "SELECT iCategoryId FROM tblCategory WHERE sCategory = '" & Replace(sValue, "'", "''") & "'"
        Db_Data_Execute("Select", sQuery)
        If mDb.dtQuery.Rows.Count > 0 Then
            iReturn = CLng(mDb.dtQuery.Rows(0)("iCategoryId"))
        End If
        Return iReturn
    End Function

    Public Function Category_Helper_GetCategoryNameFromId(ByVal iValue As Long) As String
        Dim sQuery As String = "SELECT sCategory FROM tblCategory WHERE iCategoryId = " & iValue
        Db_Data_Execute("Select", sQuery)
        If mDb.dtQuery.Rows.Count > 0 Then
            ' No match leaves the function without a Return, so it gives Nothing.
            Return mDb.dtQuery.Rows(0)("sCategory")
        End If
    End Function

    ''' <summary>
    ''' Unlike the parameterless overload, this one is limited to the current country and clears the
    ''' shared table first.
    ''' </summary>
    Public Function Category_Helper_IsCategoryAvailable(ByVal sNameCategory As String) As Boolean
        Dim bReturn As Boolean = False
        mDb.dtQuery.Clear()
        Dim sQuery As String = "SELECT sCategory FROM tblCategory WHERE sCategory = '" & Replace(sNameCategory, "'", "''") & "' AND iCountryId = " & Me.iCurCountryId
        Db_Data_Execute("Select", sQuery)
        If mDb.dtQuery.Rows.Count > 0 Then
            bReturn = True
        End If
        Return bReturn
    End Function

    Public Function Category_Helper_IsCategoryApplied() As Boolean

        Dim bReturn As Boolean = False

        ' The id is looked up by name and placed in the query before it runs, so the lookup's use
        ' of mDb.dtQuery does not disturb the result read below.
        Dim sQuery As String = "SELECT iCategoryId FROM tblKeywordList WHERE iCategoryId = " & Category_Helper_GetCategoryIdFromName(Category_Interface_CmbNameCategory_Get())
        Db_Data_Execute("Select", sQuery)
        If mDb.dtQuery.Rows.Count > 0 Then
            MsgBox("The Keyword List Is In Use")
            bReturn = True
        Else
            ' Contact lists are checked only when no keyword list uses the category, so a category
            ' used by both shows only the keyword message.
            sQuery = "SELECT iCategoryId FROM tblContactList WHERE iCategoryId = " & Category_Helper_GetCategoryIdFromName(Category_Interface_CmbNameCategory_Get())
            Db_Data_Execute("Select", sQuery)
            If mDb.dtQuery.Rows.Count > 0 Then
                MsgBox("The Url List Is In Use")
                bReturn = True
            End If
        End If

        Return bReturn


    End Function

    ''' <summary>
    ''' Checks the combo name against every country, not just the current one.
    ''' </summary>
    Public Function Category_Helper_IsCategoryAvailable() As Boolean
        Dim bReturn As Boolean = False
        Dim sQuery As String = "SELECT iCategoryId FROM tblCategory WHERE sCategory = '" & Replace(Category_Interface_CmbNameCategory_Get(), "'", "''") & "'"
        Db_Data_Execute("Select", sQuery)
        If mDb.dtQuery.Rows.Count > 0 Then
            bReturn = True
        End If
        Return bReturn
    End Function

    Public Sub Category_Data_Init()

    End Sub

    Public Sub Category_Data_Open()
        Category_Data_Clear()
        ' The query is kept in sSqlCategory for Category_Data_Requery and filtered by the current
        ' country id.
        sSqlCategory = "SELECT * FROM tblCategory WHERE iCountryId = " & Me.iCurCountryId & " ORDER by sCategory "
        cmCategory.Connection = mDb.cnDb
        cmCategory.CommandText = sSqlCategory
        daCategory.SelectCommand = cmCategory
        daCategory.SelectCommand.ExecuteNonQuery()
        daCategory.Fill(dtCategory)
        ' The count is refreshed after each reload so it matches dtCategory.
        Category_Data_GetRecordCount()
    End Sub

    Public Sub Category_Data_Clear()
        dtCategory.Clear()
    End Sub

    ''' <summary>
    ''' Reruns the stored query, so it reloads the country that was current at the last
    ''' Category_Data_Open, and starts again at the first row.
    ''' </summary>
    Public Sub Category_Data_Requery()
        ''Reset Current Index To 0
        lCurIndexCategory = 0
        dtCategory.Clear()
        cmCategory.Connection = mDb.cnDb
        cmCategory.CommandText = sSqlCategory
        daCategory.SelectCommand = cmCategory
        daCategory.SelectCommand.ExecuteNonQuery()
        daCategory.Fill(dtCategory)
        Category_Data_GetRecordCount()
    End Sub


    Public Sub Category_Data_MoveFirst()

    End Sub

    Public Sub Category_Data_MoveLast()

    End Sub

    Public Sub Category_Data_MoveNext()
        ''Avoid Out Of Bound
        If lCurIndexCategory < dtCategory.Rows.Count - 1 Then
            lCurIndexCategory = lCurIndexCategory + 1
        Else
            lCurIndexCategory = 0
        End If
    End Sub

    Public Sub Category_Data_MovePrevious()
        ''Avoid Out of bound
        If lCurIndexCategory = 0 Then
            ' Wraps to the last row: with 3 rows, index 0 becomes 2; with no rows it becomes -1.
            lCurIndexCategory = dtCategory.Rows.Count - 1
        Else
            lCurIndexCategory = lCurIndexCategory - 1
        End If
    End Sub

    Public Sub Category_Data_GetCurrentId()
        ' Needs lCurIndexCategory to point at an existing row of dtCategory.
        iCurCategoryId = CLng(dtCategory.Rows(lCurIndexCategory)("iCategoryId"))
    End Sub

    Public Sub Category_Data_GetRecordCount()
        Me.lRecordCountCategory = dtCategory.Rows.Count
    End Sub

#End Region


#End Region


End Class
