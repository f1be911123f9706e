' Manages keyword lists under the current category and dispatches the keyword grid commands.
' Selecting a list or choosing Refresh resolves its id by name within iCurCategoryId and refills
' the keyword grid and contact list. The list commands (add, rename, delete, delete its keywords)
' go through positional OleDb parameters on the shared cmCategory command. Each helper reads the
' shared mDb.dtQuery table straight after its own Select. After each change the list combo is
' reloaded from tblKeywordList.
Partial Public Class frmContactPro

    Private Sub cmbKeywordList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKeywordList.SelectedIndexChanged
        ' The id is looked up by name within the current category and is -1 when no list matches.
        ' The grid and contact list are then refilled for that id.
        iCurKeywordListId = Keyword_List_Helper_GetKeywordListIdFromKeywordList(Keyword_List_Interface_cmbKeyword_List_Get())

        Keyword_List_Process_Fill()
    End Sub

    Private Sub btnGoKeywordList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoKeywordList.Click
        If Keyword_List_Interface_CmbCommandKeyword_List_Get() = "" Then
            MsgBox("Empty Command")
        ElseIf Keyword_List_Interface_CmbCommandKeyword_List_Get() = "Add" Then
            Keyword_List_Logic_Add()
        ElseIf Keyword_List_Interface_CmbCommandKeyword_List_Get() = "Update" Then
            Keyword_List_Logic_Update()
        ElseIf Keyword_List_Interface_CmbCommandKeyword_List_Get() = "Delete" Then
            Keyword_List_Logic_Delete()
        ElseIf Keyword_List_Interface_CmbCommandKeyword_List_Get() = "Quick Delete" Then
            Keyword_List_Logic_QuickDelete()
        ElseIf Keyword_List_Interface_CmbCommandKeyword_List_Get() = "Clear" Then
            Keyword_List_Logic_Clear()
        ElseIf Keyword_List_Interface_CmbCommandKeyword_List_Get() = "Refresh" Then
            Keyword_List_Logic_Refresh()

        End If
    End Sub
#Region "Keyword List Process"
    Sub Keyword_List_Logic_Add()
        ' -1 marks that no category is selected, and a new list row needs a category id.
        If iCurCategoryId = -1 Then
            MsgBox("No Category Is Selected")
        ElseIf Keyword_List_Helper_IsKeywordListNameAvailable(Keyword_List_Interface_cmbKeyword_List_Get()) Then
            MsgBox("The Keyword List is Already Available, Please Select Another Name")
        Else
            Keyword_List_Process_Edit_Add()
            Keyword_List_Interface_cmbKeyword_List_FillOption()
            ' After the insert, the list combo and the OutputInputImport options are both reloaded
            ' so they include the new list.
            OutputInputImport_Process_PopulateOption()
        End If
    End Sub

    Sub Keyword_List_Logic_Update()
        ' Renaming to the list's own current name is also refused, because that name already
        ' exists in the category.
        If Keyword_List_Helper_IsKeywordListNameAvailable(Keyword_List_Interface_cmbKeyword_List_Get()) Then
            MsgBox("Keyword Type is Already Available")
        Else
            Keyword_List_Process_Edit_Update()
            Keyword_List_Interface_cmbKeyword_List_FillOption()
        End If
    End Sub

    Sub Keyword_List_Logic_Delete()
        ' The list cannot be deleted while any keyword in the current category still references
        ' it. Otherwise, after a Yes, only the list row is removed and the combo is blanked and
        ' reloaded.
        If Keyword_List_Helper_IsKeywordListNameApplied(iCurKeywordListId) Then
            MsgBox("This Url KeywordsKeywordListName is Applied")
        ElseIf MsgBox("Are You Sure ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        Else
            Keyword_List_Process_Edit_Delete()
            Keyword_List_Process_Edit_Clear()
            Keyword_List_Interface_cmbKeyword_List_FillOption()
        End If
    End Sub

    Sub Keyword_List_Logic_QuickDelete()
        ' Only the keywords are removed; the list row itself remains.
        If MsgBox("Are You Sure , All The Keywords Under This List Will Be Deleted ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Keyword_List_Process_Edit_QuickDelete()
        Keyword_List_Process_Edit_Clear()
        Keyword_List_Interface_cmbKeyword_List_FillOption()
    End Sub

    Sub Keyword_List_Logic_Clear()
        Keyword_List_Process_Edit_Clear()
    End Sub

    Sub Keyword_List_Logic_Refresh()
        iCurKeywordListId = Keyword_List_Helper_GetKeywordListIdFromKeywordList(Keyword_List_Interface_cmbKeyword_List_Get())

        Keyword_List_Process_Fill()
    End Sub

    Sub Keyword_List_Process_Init()
        ' -1 means no keyword list is selected. The command options are added without clearing, so
        ' calling this a second time lists each command twice.
        iCurKeywordListId = -1
        Keyword_List_Interface_CmbCommandKeyword_List_FillOption()
        Keyword_List_Interface_cmbKeyword_List_FillOption()
        Keyword_Command_Process_Init()
    End Sub

    Private Sub Keyword_List_Process_Fill()
        ' The keyword grid is filled before the contact list, and both depend on iCurKeywordListId
        ' being set first.
        Keyword_Keyword_Process_Fill()
        Contact_List_Process_Fill()
    End Sub

#Region "Keyword List Edit Process"
    Sub Keyword_List_Process_Edit_Add()
        Keyword_List_Helper_CreateNewKeywordList(Keyword_List_Interface_cmbKeyword_List_Get())

        ' select the new keyword list from combo
        iCurKeywordListId = Keyword_Keyword_Helper_GetKeywordListId(Keyword_List_Interface_cmbKeyword_List_Get())
    End Sub

    Sub Keyword_List_Process_Edit_Update()
        Dim sSql As String

        sSql = "UPDATE tblKeywordList SET sKeywordListName = ? WHERE iKeywordListId = " & iCurKeywordListId
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", Keyword_List_Interface_cmbKeyword_List_Get())
        Db_Data_Execute("Update", sSql)
        cmCategory.Parameters.Clear()
    End Sub

    Sub Keyword_List_Process_Edit_Delete()
        ' Only the list row is deleted. Keywords are not touched here, which is why
        ' Keyword_List_Logic_Delete first checks that none reference the list.
        sSql = "DELETE FROM tblKeywordList WHERE iKeywordListId = " & iCurKeywordListId
        Db_Data_Execute("Delete", sSql)
    End Sub

    Sub Keyword_List_Process_Edit_QuickDelete()
        Dim sSql As String
        Dim sKeywordArray() As String
        Dim sKeywordString As String

        ' For example, keyword ids 4 and 9 build "DELETE * FROM tblKeyword WHERE iKeywordId IN
        ' (4,9)". With no rows, sKeywordArray stays Nothing and no delete is sent.
        sSql = "SELECT iKeywordId FROM tblKeyword WHERE iKeywordListId = " & iCurKeywordListId
        Db_Data_Execute("Select", sSql)

        Dim i As Integer
        For i = 0 To mDb.dtQuery.Rows.Count - 1
            Array_Add(sKeywordArray, mDb.dtQuery.Rows(i).Item("iKeywordId"))
        Next i

        If Not IsNothing(sKeywordArray) Then
            sKeywordString = Join(sKeywordArray, ",")
            sSql = "DELETE * FROM tblKeyword WHERE iKeywordId IN (" & sKeywordString & ")"
            Db_Data_Execute("Delete", sSql)
        End If
    End Sub

    Sub Keyword_List_Process_Edit_Clear()
        Keyword_List_Interface_cmbKeyword_List_Fill("")
    End Sub
#End Region

#Region "Keyword List Helper"
    Function Keyword_List_Helper_GetKeywordListIdFromKeywordList(ByVal sKeywordListName As String) As Long
        Dim lKeywordListId As Long
        lKeywordListId = -1
        Dim sSql As String

        ' Returns the first matching id, or -1 when the name is not found in the current category.
        sSql = "SELECT iKeywordListId FROM tblKeywordList WHERE sKeywordListName = ? AND iCategoryId = " & iCurCategoryId
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", sKeywordListName)
        Db_Data_Execute("Select", sSql)
        cmCategory.Parameters.Clear()

        ' get currid
        If mDb.dtQuery.Rows.Count > 0 Then
            lKeywordListId = mDb.dtQuery.Rows(0).Item("iKeywordListId")
        End If

        Return lKeywordListId
    End Function

    Function Keyword_List_Helper_IsKeywordListNameAvailable(ByVal sKeywordListName As String) As Boolean
        Dim bIsKeywordListNameAvailable = False

        Dim sSql As String
        sSql = "SELECT sKeywordListName FROM tblKeywordList WHERE sKeywordListName = ? AND iCategoryId = " & iCurCategoryId
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", sKeywordListName)
        Db_Data_Execute("Select", sSql)
        cmCategory.Parameters.Clear()

        ' check if keyword is already available
        If mDb.dtQuery.Rows.Count > 0 Then bIsKeywordListNameAvailable = True

        Return bIsKeywordListNameAvailable
    End Function

    Function Keyword_List_Helper_IsKeywordListNameApplied(ByVal iKeywordListId As Integer) As Boolean
        Dim bIsKeywordListNameApplied = False

        ' check if the KeywordList is being used
        Dim sSql As String
        ' A list counts as applied when at least one keyword row carries both its id and the
        ' current category id.
        sSql = "SELECT sKeyword FROM tblKeyword WHERE iKeywordListId = " & iKeywordListId & " AND iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then bIsKeywordListNameApplied = True

        Return bIsKeywordListNameApplied
    End Function

    Sub Keyword_List_Helper_CreateNewKeywordList(ByVal sKeywordListName As String)
        Dim sSql As String
        ' The category id is joined into the text and the name is the one positional parameter, so
        ' each new list belongs to iCurCategoryId.
        sSql = "INSERT INTO tblKeywordList(iCategoryId,sKeywordListName) VALUES(" & iCurCategoryId & ",?)"

        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", sKeywordListName)
        Db_Data_Execute("Insert", sSql)
        cmCategory.Parameters.Clear()
    End Sub
#End Region

#Region "Keyword List Interface"

    Sub Keyword_List_Interface_cmbKeyword_List_Add(ByVal sValue As String)
        cmbKeywordList.Items.Add(sValue)
    End Sub

    Sub Keyword_List_Interface_cmbKeyword_List_Fill(ByVal sValue As String)
        cmbKeywordList.Text = sValue
    End Sub

    Private Sub Keyword_List_Interface_cmbKeyword_List_FillOption()
        ' Items are cleared before reloading so the combo holds only this category's list names,
        ' sorted by name. The combo text is left unchanged.
        Keyword_List_Interface_cmbKeyword_List_Clear()
        sSql = "SELECT sKeywordListName FROM tblKeywordList WHERE iCategoryId = " & iCurCategoryId & " ORDER BY sKeywordListName "
        Db_Data_Execute("Select", sSql)

        Dim k As Integer
        For k = 0 To mDb.dtQuery.Rows.Count - 1
            Keyword_List_Interface_cmbKeyword_List_Add(mDb.dtQuery.Rows(k).Item("sKeywordListName"))
        Next k
    End Sub

    Function Keyword_List_Interface_cmbKeyword_List_Get() As String
        Return cmbKeywordList.Text
    End Function

    Sub Keyword_List_Interface_cmbKeyword_List_Clear()
        cmbKeywordList.Items.Clear()
    End Sub
#End Region

#Region "Keyword List Command Interface"

    Sub Keyword_List_Interface_CmbCommandKeyword_List_Add(ByVal sValue As String)
        cmbCommandKeywordList.Items.Add(sValue)
    End Sub

    Sub Keyword_List_Interface_CmbCommandKeyword_List_Fill(ByVal sValue As String)
        cmbCommandKeywordList.Text = sValue
    End Sub

    ''' <summary>
    ''' These texts must match the strings compared in btnGoKeywordList_Click.
    ''' </summary>
    Sub Keyword_List_Interface_CmbCommandKeyword_List_FillOption()
        Keyword_List_Interface_CmbCommandKeyword_List_Add("Add")
        Keyword_List_Interface_CmbCommandKeyword_List_Add("Update")
        Keyword_List_Interface_CmbCommandKeyword_List_Add("Delete")
        Keyword_List_Interface_CmbCommandKeyword_List_Add("Quick Delete")
        Keyword_List_Interface_CmbCommandKeyword_List_Add("Clear")
        Keyword_List_Interface_CmbCommandKeyword_List_Add("Refresh")
    End Sub

    Function Keyword_List_Interface_CmbCommandKeyword_List_Get() As String
        Return cmbCommandKeywordList.Text
    End Function

    Sub Keyword_List_Interface_CmbCommandKeyword_List_Clear()
        cmbCommandKeywordList.Items.Clear()
    End Sub
#End Region
#End Region

    Private Sub dgKeyword_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgKeyword.CellContentClick
        ' Column index 3 is the fourth grid column. Clicking its cell content updates the
        ' keyword's selected state.
        If dgKeyword.CurrentCell.ColumnIndex = 3 Then Keyword_Selected_Process_UpdateSelected()
    End Sub

    ''' <summary>
    ''' A second handler on the same CellContentClick event reads the clicked row's keyword id and
    ''' loads that row into the edit fields.
    ''' </summary>
    Private Sub dgKeyword_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgKeyword.CellContentClick
        Keyword_Keyword_Helper_GetCurrentKeywordId()
        Keyword_Keyword_Process_FillFromGrid()
    End Sub

    Private Sub btnGoKeyword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoKeyword.Click
        If Keyword_Keyword_Interface_cmbCommandKeyword_Get() = "" Then
            MsgBox("Empty Command")
        ElseIf Keyword_Keyword_Interface_cmbCommandKeyword_Get() = "Add" Then
            Keyword_Keyword_Logic_Add()
        ElseIf Keyword_Keyword_Interface_cmbCommandKeyword_Get() = "Update Selected - Note & Status" Then
            Keyword_Keyword_BulkUpdate_Logic_BulkUpdateNote()
        ElseIf Keyword_Keyword_Interface_cmbCommandKeyword_Get() = "Update Selected - Status" Then
            Keyword_Keyword_BulkUpdate_Logic_BulkUpdateStatus()
        ElseIf Keyword_Keyword_Interface_cmbCommandKeyword_Get() = "Update" Then
            Keyword_Keyword_Logic_Update()
        ElseIf Keyword_Keyword_Interface_cmbCommandKeyword_Get() = "Delete Result - All" Then
            Keyword_Keyword_Logic_DeleteAll()
        ElseIf Keyword_Keyword_Interface_cmbCommandKeyword_Get() = "Delete Result - Selected" Then
            Keyword_Keyword_Logic_DeleteSelected()
        ElseIf Keyword_Keyword_Interface_cmbCommandKeyword_Get() = "Clear" Then
            Keyword_Keyword_Logic_Clear()
        ElseIf Keyword_Keyword_Interface_cmbCommandKeyword_Get() = "Refresh" Then
            Keyword_Keyword_Process_Fill()

        End If
    End Sub
#Region "Keyword Keyword Logic"
    Private Sub Keyword_Keyword_Logic_Add()
        ' region validation 
        If Keyword_Keyword_Helper_IsKeywordAvailable(Keyword_Keyword_Interface_txtKeyword_Get()) Then
            MsgBox("Keyword is Already Available")
            Exit Sub
        End If

        If sAccountType = "Trial-Off" Then
            If Not Mode_Helper_IsKeywordValid() Then Exit Sub
        End If
        ' end region validation 

        Keyword_Keyword_Process_Add()
        Keyword_Keyword_Process_Fill()
    End Sub

    Private Sub Keyword_Keyword_Logic_Update()
        Keyword_Keyword_Process_Update()
        Keyword_Keyword_Process_Fill()
    End Sub

    Private Sub Keyword_Keyword_Logic_DeleteAll()
        ' Only an explicit No cancels, and after the delete the grid is refilled from the
        ' database.
        If MsgBox("Are You Sure ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        Else
            Keyword_Keyword_Process_DeleteAll()
            Keyword_Keyword_Process_Fill()
        End If
    End Sub

    Private Sub Keyword_Keyword_Logic_DeleteSelected()
        If MsgBox("Are You Sure ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        Else
            Keyword_Keyword_Process_DeleteSelected()
            Keyword_Keyword_Process_Fill()
        End If
    End Sub
#End Region

    Private Sub btnClearKeyword_Keyword_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Keyword_Keyword_Process_Clear()
    End Sub
End Class
