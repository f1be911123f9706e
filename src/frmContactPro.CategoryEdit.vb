' Edits categories on the main form. A command combo picks Add, Update, Delete, Delete Deep, Clear
' or Move Category, and the Go button hands that choice to a Logic method. The Logic method
' validates, calls a Process method that writes SQL through Db_Data_Execute, and then requeries
' and refills the category display. Every statement shares the single cmCategory command and the
' daCategory adapter. Each Select puts its rows into the shared mDb.dtQuery table, so a caller
' must read those rows before the next Select replaces them. iCurCategoryId and iCurCountryId come
' from form state that is set outside these methods.
Imports System.Data.OleDb

Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one statement through the shared cmCategory command. The statement type is "Insert",
    ''' "Update", "Delete" or "Select"; any other text does nothing. Callers add parameters to
    ''' cmCategory before the call and clear them after, because every statement reuses this one
    ''' command object.
    ''' </summary>
    Sub Db_Data_Execute(ByVal sSqlType As String, ByVal sSql As String)
        ' Each branch sets the command text and assigns cmCategory to the matching adapter slot
        ' before running it, so the parameters the caller added stay attached to the command.
        If sSqlType = "Insert" Then
            cmCategory.CommandText = sSql
            daCategory.InsertCommand = cmCategory
            daCategory.InsertCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Update" Then
            cmCategory.CommandText = sSql
            daCategory.UpdateCommand = cmCategory
            daCategory.UpdateCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Delete" Then
            cmCategory.CommandText = sSql
            daCategory.DeleteCommand = cmCategory
            daCategory.DeleteCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Select" Then
            ' The table is emptied first because Fill appends rows, and stale rows from an earlier
            ' query would otherwise be mixed into this result.
            mDb.dtQuery.Clear()
            cmCategory.CommandText = sSql
            daCategory.SelectCommand = cmCategory
            daCategory.SelectCommand.ExecuteNonQuery()
            ' Fill runs the SelectCommand and loads the result rows into mDb.dtQuery, which
            ' callers then read by row index and column name.
            daCategory.Fill(mDb.dtQuery)
        End If
    End Sub

#Region "Form Process"
    Sub Category_Data_OpenConnection()
        ' The database path comes from the process's current working directory, not the
        ' executable's folder, so KeywordManager.dat must sit wherever the program is started
        ' from. The shared mDb.cnDb is opened here for the commands that follow.
        mDb.cnDb.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & System.IO.Directory.GetCurrentDirectory & "\KeywordManager.dat"
        mDb.cnDb.Open()
    End Sub

    Sub Category_Data_Close()
    End Sub

#Region "Category"
#Region "Process"
#Region "Init"
#Region "Logic"
#End Region

#End Region

#Region "Data"
#End Region

#End Region

#Region "Edit"
#Region "Logic"
    ''' <summary>
    ''' The trial-mode category check runs only when sAccountType is exactly "Trial-Off", while the
    ''' general name check always runs. Either failure returns before anything is cleared or
    ''' written.
    ''' </summary>
    Sub Category_Edit_Logic_Add()
        ' region validation 
        If sAccountType = "Trial-Off" Then
            If Not Mode_Helper_IsCategoryValid() Then Exit Sub
        End If

        If Not Category_Helper_IsValid() Then Exit Sub
        ' end region validation

        Keyword_List_Process_Edit_Clear()
        ' The keyword and contact panes are cleared because the new category becomes the current
        ' one and has no lists yet.
        Keyword_Keyword_Process_Clear()
        Contact_List_Process_Clear()
        Contact_Contact_Process_Clear()

        ' The name typed in cmbNameCategory is inserted under the current country. After the
        ' requery, the code moves to that same name so the navigation position lands on the new
        ' row before the display is refilled.
        Category_Edit_Process_Add(Category_Interface_CmbNameCategory_Get())
        Category_Data_Requery()
        Category_Process_GoToCategory(Category_Interface_CmbNameCategory_Get())

        Category_Process_Fill()
        Category_Process_FillOpt()
    End Sub

    Sub Category_Edit_Logic_Update()
        ' A true result means a category with the typed name already exists, so the rename is
        ' refused and nothing is written.
        If Category_Helper_IsCategoryAvailable() Then
            MsgBox("The Category Is Already Available, Please Choose Another Name")
        Else
            Category_Edit_Process_Update()
            Category_Data_Requery()
            Category_Process_GoToCategory(Category_Interface_CmbNameCategory_Get())
            Category_Process_Fill()
            Category_Process_FillOpt()
        End If
    End Sub

    ''' <summary>
    ''' "Delete" refuses when the category is in use but asks no confirmation. "Delete Deep" skips
    ''' the in-use check but asks Yes/No. Both paths then run the same cascading delete. No
    ''' GoToCategory follows, so the position after the requery is left to Category_Data_Requery.
    ''' </summary>
    Sub Category_Edit_Logic_Delete()
        If Category_Edit_Interface_CmbCategoryEdit_Get() = "Delete" Then
            If Category_Helper_IsCategoryApplied() Then
                MsgBox("The Category Is In Use, Please Delete First")
                Exit Sub
            End If
        ElseIf Category_Edit_Interface_CmbCategoryEdit_Get() = "Delete Deep" Then
            If MsgBox("Are You Sure, This Will Delete All The Data ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Category_Edit_Process_Delete()
        Category_Data_Requery()
        Category_Process_Fill()
        Category_Process_FillOpt()
    End Sub

    Sub Category_Edit_Logic_Clear()
        ' Only the combo's text is blanked; its list of items is left as it was.
        Category_Interface_CmbNameCategory_Fill("")
    End Sub

    Sub Category_Edit_Logic_MoveCategory()
        ' The category's country is changed first, then the country display and the category
        ' options are refreshed so both show the new assignment.
        Country_Edit_Process_MoveCountry()
        Country_Process_Fill()
        Category_Process_FillOpt()
    End Sub
#End Region

#Region "Process"

    ''' <summary>
    ''' These texts must match the strings compared in btnGoCategoryEdit_Click and
    ''' Category_Edit_Logic_Delete.
    ''' </summary>
    Sub Category_Edit_Process_Init()
        ' Category Command Category Edit
        Category_Edit_Interface_CmbCategoryEdit_Add("Add")
        Category_Edit_Interface_CmbCategoryEdit_Add("Update")
        Category_Edit_Interface_CmbCategoryEdit_Add("Delete")
        Category_Edit_Interface_CmbCategoryEdit_Add("Delete Deep")
        Category_Edit_Interface_CmbCategoryEdit_Add("Clear")
        Category_Edit_Interface_CmbCategoryEdit_Add("Move Category")
    End Sub

    ''' <summary>
    ''' The name goes in as the single positional OleDb "?" parameter, while the country id is
    ''' joined into the text. Parameters are cleared before the call to drop leftovers and cleared
    ''' after so the next statement on the shared command starts empty.
    ''' </summary>
    Sub Category_Edit_Process_Add(ByVal sCategory As String)
        Dim Sql As String
        Sql = "INSERT INTO tblCategory(sCategory,iCountryId) VALUES(?," & iCurCountryId & ")"
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", sCategory)
        Db_Data_Execute("Insert", Sql)
        cmCategory.Parameters.Clear()
    End Sub

    Sub Category_Edit_Process_Update()
        Dim sSql As String
        ' The current combo text becomes the new name of whichever category iCurCategoryId points
        ' at.
        sSql = "UPDATE tblCategory SET sCategory = ? WHERE iCategoryId = " & iCurCategoryId
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", Category_Interface_CmbNameCategory_Get())
        Db_Data_Execute("Update", sSql)
        cmCategory.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Collects every id under the current category before deleting anything. It then deletes
    ''' keywords, keyword lists, contacts, contact lists and finally the category itself, so child
    ''' rows are removed before the rows they point at. An array stays Nothing when its query
    ''' returns no rows, and that stage is skipped rather than building an empty IN list.
    ''' </summary>
    Sub Category_Edit_Process_Delete()
        Dim sSql As String
        Dim sContactArray() As String
        Dim sContactIdArray() As String
        Dim sContactString As String
        Dim sContactIdString As String
        Dim sKeywordArray() As String
        Dim sKeywordIdArray() As String
        Dim sKeywordString As String
        Dim sKeywordIdString As String

        ' get all keyword list
        sSql = "SELECT iKeywordListId FROM tblKeywordList WHERE iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)

        Dim i As Integer
        For i = 0 To mDb.dtQuery.Rows.Count - 1
            Array_Add(sKeywordIdArray, mDb.dtQuery.Rows(i).Item("iKeywordListId"))
        Next i
        If Not IsNothing(sKeywordIdArray) Then
            ' For example, keyword lists 3 and 5 give "3,5", which the next query uses as IN
            ' (3,5).
            sKeywordIdString = Join(sKeywordIdArray, ",")
        End If

        ' get all keyword
        If Not IsNothing(sKeywordIdArray) Then
            sSql = "SELECT iKeywordId FROM tblKeyword WHERE iKeywordListId In (" & sKeywordIdString & ")"
            Db_Data_Execute("Select", sSql)

            Dim j As Integer
            For j = 0 To mDb.dtQuery.Rows.Count - 1
                Array_Add(sKeywordArray, mDb.dtQuery.Rows(j).Item("iKeywordId"))
            Next j
        End If

        ' get all contact list
        sSql = "SELECT iContactListId FROM tblContactList WHERE iCategoryId = " & iCurCategoryId
        ' This Select replaces the keyword rows in mDb.dtQuery, which is safe only because they
        ' were already copied into sKeywordArray.
        Db_Data_Execute("Select", sSql)

        Dim k As Integer
        For k = 0 To mDb.dtQuery.Rows.Count - 1
            Array_Add(sContactIdArray, mDb.dtQuery.Rows(k).Item("iContactListId"))
        Next k
        If Not IsNothing(sContactIdArray) Then
            sContactString = Join(sContactIdArray, ",")
        End If

        ' get all contact
        If Not IsNothing(sContactIdArray) Then
            sSql = "SELECT iContactId FROM tblContact WHERE iContactListId In (" & sContactString & ")"
            Db_Data_Execute("Select", sSql)

            Dim l As Integer
            For l = 0 To mDb.dtQuery.Rows.Count - 1
                Array_Add(sContactArray, mDb.dtQuery.Rows(l).Item("iContactId"))
            Next l
        End If

        ' delete keyword
        If Not IsNothing(sKeywordArray) Then
            sKeywordString = Join(sKeywordArray, ",")
            sSql = "DELETE * FROM tblKeyword WHERE iKeywordId IN (" & sKeywordString & ")"
            Db_Data_Execute("Delete", sSql)
        End If

        ' delete keyword list
        If Not IsNothing(sKeywordIdArray) Then
            sKeywordIdString = Join(sKeywordIdArray, ",")
            sSql = "DELETE * FROM tblKeywordList WHERE iKeywordListId IN (" & sKeywordIdString & ")"
            Db_Data_Execute("Delete", sSql)
        End If

        ' delete contact
        If Not IsNothing(sContactArray) Then
            sContactIdString = Join(sContactArray, ",")
            sSql = "DELETE * FROM tblContact WHERE iContactId IN (" & sContactIdString & ")"
            Db_Data_Execute("Delete", sSql)
        End If

        ' delete contact list
        If Not IsNothing(sContactIdArray) Then
            sContactIdString = Join(sContactIdArray, ",")
            sSql = "DELETE * FROM tblContactList WHERE iContactListId IN (" & sContactIdString & ")"
            Db_Data_Execute("Delete", sSql)
        End If

        ' delete category
        sSql = "DELETE FROM tblCategory WHERE iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Delete", sSql)
    End Sub
#End Region

#Region "Interface"

    Sub Category_Edit_Interface_CmbCategoryEdit_Add(ByVal sValue As String)
        cmbCategoryEdit.Items.Add(sValue)
    End Sub

    Sub Category_Edit_Interface_CmbCategoryEdit_Fill(ByVal sValue As String)
        ' Setting Text does not add the value to Items, so the value shown may not be one of the
        ' listed options.
        cmbCategoryEdit.Text = sValue
    End Sub

    Function Category_Edit_Interface_CmbCategoryEdit_Get() As String
        Return cmbCategoryEdit.Text
    End Function

    Sub Category_Edit_Interface_CmbCategoryEdit_Clear()
        cmbCategoryEdit.Items.Clear()
    End Sub
#End Region

#End Region

    Sub Category_Interface_CmbNameCategory_Add(ByVal sValue As String)
        cmbNameCategory.Items.Add(sValue)
    End Sub

    Sub Category_Interface_CmbNameCategory_Fill(ByVal sValue As String)
        cmbNameCategory.Text = sValue
    End Sub

    Function Category_Interface_CmbNameCategory_Get() As String
        Return cmbNameCategory.Text
    End Function

    Sub Category_Interface_CmbNameCategory_Clear()
        cmbNameCategory.Items.Clear()
    End Sub
#End Region

    Sub Category_RecordCount_lblRecordCountCategory_Fill()
        If dtCategory.Rows.Count > 0 Then
            ' lCurIndexCategory is zero-based. Index 0 with five records shows "Record 1 of 5",
            ' and an empty table shows dashes instead.
            lblRecordCountCategory.Text = "Record " & lCurIndexCategory + 1 & " of " & lRecordCountCategory
        Else
            lblRecordCountCategory.Text = "Record - of -"
        End If
    End Sub

    Private Sub btnGoCategoryEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoCategoryEdit.Click
        ' The dispatch compares exact text, so a typed command that matches none of the listed
        ' options does nothing.
        If Category_Edit_Interface_CmbCategoryEdit_Get() = "" Then
            MsgBox("Empty Command, Please Select A Command")
        ElseIf Category_Edit_Interface_CmbCategoryEdit_Get() = "Add" Then
            Category_Edit_Logic_Add()
        ElseIf Category_Edit_Interface_CmbCategoryEdit_Get() = "Update" Then
            Category_Edit_Logic_Update()
        ElseIf Category_Edit_Interface_CmbCategoryEdit_Get() = "Delete" Or _
               Category_Edit_Interface_CmbCategoryEdit_Get() = "Delete Deep" Then
            Category_Edit_Logic_Delete()
        ElseIf Category_Edit_Interface_CmbCategoryEdit_Get() = "Clear" Then
            Category_Edit_Logic_Clear()
        ElseIf Category_Edit_Interface_CmbCategoryEdit_Get() = "Move Category" Then
            Category_Edit_Logic_MoveCategory()
        End If
    End Sub
#End Region
End Class
