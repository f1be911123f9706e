' Runs the keyword tab of the contact form. It loads the keywords of the current category and
' keyword list into dtKeywords and binds them to the dgKeyword grid. It turns the text box, the
' status combo and the command combos into INSERT, UPDATE and DELETE statements run through
' Db_Data_Execute. Shared form state ties the pieces together: iCurCategoryId and
' iCurKeywordListId scope the grid's load, inserts and Delete All, lCurKeywordsId picks the row
' Move acts on, and lookups read their rows back from mDb.dtQuery after each Select. Process_Init
' must run first; after a change, Process_Fill reloads the table and refreshes the grid and record
' count.
Imports System
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

#Region "Keyword"
#Region "Keyword_Keyword"
#Region "Keyword_Keyword_Logic"
    ''' <summary>
    ''' Empties only the two edit fields; Process_Clear also resets the command value combo.
    ''' </summary>
    Sub Keyword_Keyword_Logic_Clear()
        Keyword_Keyword_Interface_txtKeyword_Fill("")
        Keyword_Keyword_Interface_cmbStatusKeyword_Fill("")
    End Sub
#End Region

#Region "Keyword_Keyword_Process"
    ''' <summary>
    ''' Order matters: the table is loaded first, so the grid binds to it before its columns are
    ''' looked up by name. The stored statuses are loaded before the fixed ones are appended,
    ''' because FillOption clears the list and would drop entries added earlier.
    ''' </summary>
    Sub Keyword_Keyword_Process_Init()
        Keyword_Keyword_Data_Open()

        Keyword_Keyword_Interface_dgKeyword_Init()
        Keyword_Keyword_Interface_cmbStatusKeyword_FillOption()

        Keyword_Keyword_Interface_cmbStatusKeyword_Init()
        Keyword_Keyword_Interface_cmbCommandKeyword_Init()

        ' Fills the command combo's options and sets up the import routine.
        Keyword_Command_Process_Init()
    End Sub
    ''' <summary>
    ''' Sets the list id to -1, so a later Data_Open selects only rows whose iKeywordListId is -1
    ''' until a real list id is assigned.
    ''' </summary>
    Sub Keyword_Keyword_Process_Reset()
        iCurKeywordListId = -1
    End Sub
    ''' <summary>
    ''' Reloads dtKeywords with the current category and list filter, then repaints the bound grid
    ''' and recounts from the reloaded table.
    ''' </summary>
    Sub Keyword_Keyword_Process_Fill()
        Keyword_Keyword_Data_Open()

        Keyword_Keyword_Interface_dgKeyword_Fill()
        Keyword_RecordCount_lblRecordCountKeyword_Fill()

    End Sub
    ''' <summary>
    ''' Shows a prompt telling the user what the value field expects for the chosen command. For
    ''' example, "Filter Result - By Bid - &gt;=" shows "[Enter Or Select Amount]"; a command not
    ''' listed here leaves the label as it was.
    ''' </summary>
    Sub Keyword_Keyword_Process_FillNote()
        If Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Import Report" Then
            Keyword_Keyword_Interface_lblNoteKeywordMain_Fill("[Select Report]")
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Like" Then
            Keyword_Keyword_Interface_lblNoteKeywordMain_Fill("[Enter Phrase]")
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Not Like" Then
            Keyword_Keyword_Interface_lblNoteKeywordMain_Fill("[Enter Phrase]")
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Volume - >=" Then
            Keyword_Keyword_Interface_lblNoteKeywordMain_Fill("[Enter Or Select Amount]")
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Volume - <=" Then
            Keyword_Keyword_Interface_lblNoteKeywordMain_Fill("[Enter Or Select Amount]")
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Bid - >=" Then
            Keyword_Keyword_Interface_lblNoteKeywordMain_Fill("[Enter Or Select Amount]")
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Bid - <=" Then
            Keyword_Keyword_Interface_lblNoteKeywordMain_Fill("[Enter Or Select Amount]")
        End If
    End Sub

    ''' <summary>
    ''' Copies the current grid row into the edit fields after blanking them, so a column that is
    ''' NULL in this row leaves an empty field rather than the previous row's value.
    ''' </summary>
    Sub Keyword_Keyword_Process_FillFromGrid()
        Keyword_Keyword_Process_Clear()

        If Not IsDBNull(dgKeyword.CurrentRow.Cells("sKeyword").Value) Then
            Keyword_Keyword_Interface_txtKeyword_Fill(dgKeyword.CurrentRow.Cells("sKeyword").Value)
        End If
        If Not IsDBNull(dgKeyword.CurrentRow.Cells("sUsedStatus").Value) Then
            Keyword_Keyword_Interface_cmbStatusKeyword_Fill(dgKeyword.CurrentRow.Cells("sUsedStatus").Value)
        End If
    End Sub

    Sub Keyword_Keyword_Process_Add()
        ' Single quotes are doubled inside the text literals, so a keyword such as it's is written
        ' as 'it''s'. The category and list ids come from the form's current selection, so the new
        ' row lands in the list the grid is showing.
        sSql = "INSERT INTO tblKeyword(iCategoryId,iKeywordListId,sKeyword,sUsedStatus) VALUES(" +
                CStr(iCurCategoryId) + "," +
                CStr(iCurKeywordListId) + ",'" +
                Replace(Keyword_Keyword_Interface_txtKeyword_Get(), "'", "''") + "','" +
                Replace(Keyword_Keyword_Interface_cmbStatusKeyword_Get(), "'", "''") + "')"

        Db_Data_Execute("Insert", sSql)
    End Sub
    Sub Keyword_Keyword_Process_Update()
        Dim sSql As String
        ' Rewrites the keyword and status of the row that is current in the grid, matched by its
        ' iKeywordId cell.
        sSql = "UPDATE tblKeyword" + _
                " SET sKeyword = '" + Replace(Keyword_Keyword_Interface_txtKeyword_Get(), "'", "''") + "'," + _
                "sUsedStatus = '" + Replace(Keyword_Keyword_Interface_cmbStatusKeyword_Get(), "'", "''") + "' " + _
                "WHERE iKeywordId = " & dgKeyword.CurrentRow.Cells("iKeywordId").Value
        Db_Data_Execute("Update", sSql)



    End Sub
    Sub Keyword_Keyword_Process_DeleteAll()
        Dim sSql As String

        ' Matches the rows the grid shows: the list in the current category.
        sSql = "DELETE FROM tblKeyword WHERE iKeywordListId = " + CStr(iCurKeywordListId) + " AND iCategoryId = ?"
        ' The category filter is the positional ? placeholder, and its value goes on cmCategory's
        ' parameter collection. That collection is cleared before and after, so no value from
        ' another statement is left in it.
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", iCurCategoryId)
        Db_Data_Execute("Delete", sSql)
        cmCategory.Parameters.Clear()

    End Sub
    ''' <summary>
    ''' Walks every grid row and issues one DELETE per row whose bSelected cell is True; the grid
    ''' itself is not reloaded here.
    ''' </summary>
    Sub Keyword_Keyword_Process_DeleteSelected()
        Dim sSql As String
        For intX = 0 To dgKeyword.Rows.Count - 1
            If dgKeyword.Rows(intX).Cells("bSelected").Value = True Then
                sSql = "DELETE FROM tblKeyword WHERE iKeywordId = " & dgKeyword.Rows(intX).Cells("iKeywordId").Value
                Db_Data_Execute("Delete", sSql)
            End If
        Next
    End Sub
    Sub Keyword_Keyword_Process_Clear()
        Keyword_Keyword_Interface_txtKeyword_Fill("")
        Keyword_Keyword_Interface_cmbStatusKeyword_Fill("")

        ' Also blanks the command value combo, so a value typed for a previous command does not
        ' carry over.
        Keyword_Command_Interface_cmbValue1KeywordCommand_Fill("")
        Keyword_Command_Interface_cmbValue1KeywordCommand_Fill("")
    End Sub

#End Region

#Region "Keyword_Keyword_Data"
    ''' <summary>
    ''' Fills dtKeywords, the table the grid is bound to, with the rows of the current category and
    ''' keyword list. Rows are sorted by used status, so keywords sharing a status appear together.
    ''' </summary>
    Sub Keyword_Keyword_Data_Open()
        Dim sSql As String
        sSql = "SELECT * FROM tblKeyword WHERE iCategoryId = " + CStr(iCurCategoryId)
        sSql = sSql + " AND iKeywordListId = " + CStr(iCurKeywordListId)
        sSql = sSql + " ORDER BY sUsedStatus "
        mDb.Db_Select(sSql, dtKeywords)
    End Sub
    ''' <summary>
    ''' Looks up a keyword list id by list name within the current category and returns -1 when no
    ''' list matches. When several match, the first returned row wins.
    ''' </summary>
    Function Keyword_Keyword_Helper_GetKeywordListId(ByVal sKeywordListName As String) As Long
        Keyword_Keyword_Helper_GetKeywordListId = -1
        Dim sSql As String
        sSql = "SELECT iKeywordListId FROM tblKeywordList WHERE sKeywordListName = '" + Replace(sKeywordListName, "'", "''") + "'"
        sSql = sSql + " AND iCategoryId = " + CStr(iCurCategoryId)

        ' The Select result is read back from mDb.dtQuery rather than returned.
        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            Keyword_Keyword_Helper_GetKeywordListId = mDb.dtQuery.Rows(0).Item("iKeywordListId")
        End If
    End Function
    ''' <summary>
    ''' Returns the keyword text for one id, or Nothing when no row has that id.
    ''' </summary>
    Function Keyword_Keyword_Helper_GetKeywordsFromKeywordsId(ByVal lKeywordsId As Long) As String
        Dim sSql As String

        sSql = "SELECT sKeyword FROM tblKeyword WHERE iKeywordId = " + CStr(lKeywordsId)
        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            Keyword_Keyword_Helper_GetKeywordsFromKeywordsId = mDb.dtQuery.Rows(0).Item("sKeyword")
        End If
    End Function
    ''' <summary>
    ''' Returns True when a keyword with exactly this text already exists. With the globally unique
    ''' box unchecked, the search covers only the current keyword list; checked, it covers the whole
    ''' table.
    ''' </summary>
    Function Keyword_Keyword_Helper_IsKeywordAvailable(ByVal sKeyword As String) As Boolean
        Keyword_Keyword_Helper_IsKeywordAvailable = False
        Dim sSql As String
        sSql = "SELECT sKeyword FROM tblKeyword WHERE sKeyword = '" + Replace(sKeyword, "'", "''") + "'"

        If Keyword_Command_Interface_chkDataGloballyUnique_Get() = False Then
            sSql += " AND iKeywordListId = " + CStr(iCurKeywordListId)
        End If

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            Keyword_Keyword_Helper_IsKeywordAvailable = True
        End If
    End Function
    ''' <summary>
    ''' Same check as IsKeywordAvailable, but it limits the search to the list id passed in rather
    ''' than the form's current one.
    ''' </summary>
    Function Keyword_Keyword_Helper_IsKeywordAvailable2(ByVal iKeywordListId As Long, ByVal sKeyword As String) As Boolean
        Keyword_Keyword_Helper_IsKeywordAvailable2 = False
        Dim sSql As String
        sSql = "SELECT sKeyword FROM tblKeyword WHERE sKeyword = '" + Replace(sKeyword, "'", "''") + "'"

        If Keyword_Command_Interface_chkDataGloballyUnique_Get() = False Then
            sSql += " AND iKeywordListId = " + CStr(iKeywordListId)
        End If

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            Keyword_Keyword_Helper_IsKeywordAvailable2 = True
        End If
    End Function
    ''' <summary>
    ''' Stores the first cell of the current grid row as the keyword id Move will use. A NULL cell
    ''' leaves the previous lCurKeywordsId untouched, so this must run before Move.
    ''' </summary>
    Sub Keyword_Keyword_Helper_GetCurrentKeywordId()
        If IsDBNull(dgKeyword.CurrentRow.Cells(0).Value) Then Exit Sub

        lCurKeywordsId = dgKeyword.CurrentRow.Cells(0).Value
    End Sub
#End Region

#Region "Keywords_Keyword_Interface"
#Region "dgKeyword"
    ''' <summary>
    ''' Refresh only repaints the grid; new data reaches it because it is bound to dtKeywords, which
    ''' Data_Open refills.
    ''' </summary>
    Sub Keyword_Keyword_Interface_dgKeyword_Fill()
        dgKeyword.Refresh()
    End Sub
    Sub Keyword_Keyword_Interface_dgKeyword_Init()
        dgKeyword.DataSource = dtKeywords

        ' These columns are hidden by position, so which fields they are depends on the column
        ' order that SELECT * returns from tblKeyword.
        dgKeyword.Columns(0).Visible = False
        dgKeyword.Columns(1).Visible = False
        dgKeyword.Columns(2).Visible = False

        dgKeyword.Columns("bSelected").Width = 50
        dgKeyword.Columns("sKeyword").Width = 300
        dgKeyword.Columns("sUsedStatus").Width = 100
        dgKeyword.Columns("oUsedStatusDate").Width = 100

        dgKeyword.Columns("bSelected").HeaderText = "Selected"
        dgKeyword.Columns("sKeyword").HeaderText = "Keyword"
        dgKeyword.Columns("iLength").HeaderText = "Length"
        dgKeyword.Columns("iVolume").HeaderText = "Volume"
        dgKeyword.Columns("iBid").HeaderText = "Bid"
        dgKeyword.Columns("sUsedStatus").HeaderText = "Used Status"
        dgKeyword.Columns("oUsedStatusDate").HeaderText = "Status Date"
    End Sub

    Sub Keyword_Keyword_Interface_txtKeyword_Fill(ByVal sValue As String)
        txtKeyword.Text = sValue
    End Sub
    Function Keyword_Keyword_Interface_txtKeyword_Get() As String
        Keyword_Keyword_Interface_txtKeyword_Get = txtKeyword.Text
    End Function
#End Region

#Region "cmbStatusKeyword"
    Sub Keyword_Keyword_Interface_cmbStatusKeyword_Add(ByVal sValue As String)
        cmbStatusKeyword.Items.Add(sValue)
    End Sub
    Sub Keyword_Keyword_Interface_cmbStatusKeyword_Clear()
        cmbStatusKeyword.Items.Clear()
    End Sub
    Sub Keyword_Keyword_Interface_cmbStatusKeyword_Fill(ByVal sValue As String)
        cmbStatusKeyword.Text = sValue
    End Sub
    ''' <summary>
    ''' Replaces the status options with the distinct statuses already stored in tblKeyword,
    ''' skipping NULL, in alphabetical order.
    ''' </summary>
    Sub Keyword_Keyword_Interface_cmbStatusKeyword_FillOption()
        Keyword_Keyword_Interface_cmbStatusKeyword_Clear()

        sSql = "SELECT DISTINCT sUsedStatus FROM tblKeyword ORDER BY sUsedStatus "
        Db_Data_Execute("Select", sSql)
        For intX = 0 To mDb.dtQuery.Rows.Count - 1
            If Not IsDBNull(mDb.dtQuery.Rows(intX).Item("sUsedStatus")) Then
                Keyword_Keyword_Interface_cmbStatusKeyword_Add(mDb.dtQuery.Rows(intX).Item("sUsedStatus"))
            End If
        Next
    End Sub
    Function Keyword_Keyword_Interface_cmbStatusKeyword_Get() As String
        Keyword_Keyword_Interface_cmbStatusKeyword_Get = cmbStatusKeyword.Text
    End Function

    ''' <summary>
    ''' Appends an empty entry and three fixed statuses after the stored ones without clearing
    ''' first, so the combo offers both sets.
    ''' </summary>
    Sub Keyword_Keyword_Interface_cmbStatusKeyword_Init()
        Keyword_Keyword_Interface_cmbStatusKeyword_Add("")
        Keyword_Keyword_Interface_cmbStatusKeyword_Add("New")
        Keyword_Keyword_Interface_cmbStatusKeyword_Add("Complete")
        Keyword_Keyword_Interface_cmbStatusKeyword_Add("OnGoing")
    End Sub
#End Region

#Region "lblRecordCountKeyword"
    ''' <summary>
    ''' Counts rows in the loaded table, not in the grid; for example, 25 loaded rows show "25
    ''' Record(s) ".
    ''' </summary>
    Sub Keyword_RecordCount_lblRecordCountKeyword_Fill()
        lblRecordCountKeywords.Text = CStr(dtKeywords.Rows.Count) + " Record(s) "
    End Sub
    Sub Keyword_Command_Interface_chkDataGloballyUnique_Fill(ByVal bValue As Boolean)
        chkDataGloballyUnique.Checked = bValue
    End Sub
    Function Keyword_Command_Interface_chkDataGloballyUnique_Get() As Boolean
        ' CheckState converts to Boolean by value: Unchecked gives False, while Checked and
        ' Indeterminate both give True.
        Keyword_Command_Interface_chkDataGloballyUnique_Get = chkDataGloballyUnique.CheckState
    End Function
#End Region
#End Region

    ''' <summary>
    ''' Moves the keyword held in lCurKeywordsId to the list named in the contact list combo, looked
    ''' up within the current category. If no list has that name, -1 is written as the new list id.
    ''' </summary>
    Sub Keyword_Keyword_Process_Move()
        Dim lKeywordListId As Long
        lKeywordListId = Keyword_Keyword_Helper_GetKeywordListId(Contact_List_Interface_cmbContactListName_Get())
        Dim sSql As String
        sSql = "UPDATE tblKeyword SET iKeywordListId = " + CStr(lKeywordListId) + " WHERE iKeywordId = " + CStr(lCurKeywordsId)
        Db_Data_Execute("Update", sSql)
    End Sub

#Region "cmbKeyword"
    Sub Keyword_Keyword_Interface_cmbCommandKeyword_Add(ByVal sValue As String)
        cmbCommandKeyword.Items.Add(sValue)
    End Sub
    Sub Keyword_Keyword_Interface_cmbCommandKeyword_Fill(ByVal sValue As String)
        cmbCommandKeyword.Text = sValue
    End Sub
    ''' <summary>
    ''' Items are appended without clearing, so running this again would list each command twice.
    ''' </summary>
    Sub Keyword_Keyword_Interface_cmbCommandKeyword_Init()
        Keyword_Keyword_Interface_cmbCommandKeyword_Add("Add")
        Keyword_Keyword_Interface_cmbCommandKeyword_Add("Clear")

        Keyword_Keyword_Interface_cmbCommandKeyword_Add("Delete Result - All")
        Keyword_Keyword_Interface_cmbCommandKeyword_Add("Delete Result - Selected")


        Keyword_Keyword_Interface_cmbCommandKeyword_Add("Refresh")
        Keyword_Keyword_Interface_cmbCommandKeyword_Add("Update")

        Keyword_Keyword_Interface_cmbCommandKeyword_Add("Update Selected - Status")
    End Sub
    Function Keyword_Keyword_Interface_cmbCommandKeyword_Get() As String
        Keyword_Keyword_Interface_cmbCommandKeyword_Get = cmbCommandKeyword.Text
    End Function
    Sub Keyword_Keyword_Interface_cmbCommandKeyword_Clear()
        cmbCommandKeyword.Items.Clear()
    End Sub
#End Region
#End Region

#Region "Keyword_Keyword_SelectAll"
    '================================================
    'Keyword_Viewing_SelectAll_Interface
    '================================================
    Private Sub chkAllKeyword_CheckedChanged_1(sender As Object, e As EventArgs) Handles chkAllKeyword.CheckedChanged
        ' Writes the check box state to every listed row in the database, then reloads, so the
        ' grid's Selected boxes show the stored values.
        Keyword_Keyword_SelectAll_Process_Start(Keyword_Keyword_SelectAll_Interface_chkAllKeyword_Get())
        Keyword_Keyword_Process_Fill()
    End Sub

    '================================================
    'Keyword_Keyword_SelectAll_Process
    '================================================
    Sub Keyword_Keyword_SelectAll_Process_Start(ByVal bSelected As Boolean)
        Dim sSql As String
        ' The loop stops at Count - 2, leaving the grid's last row out.
        For intX = 0 To dgKeyword.Rows.Count - 2
            ' CStr turns the Boolean into the text True or False, giving for example "SET
            ' bSelected = True WHERE iKeywordId = 7".
            sSql = "UPDATE tblKeyword SET bSelected = " + CStr(bSelected) + _
                " WHERE iKeywordId = " & dgKeyword.Rows(intX).Cells("iKeywordId").Value
            Db_Data_Execute("Update", sSql)
        Next
    End Sub


    '================================================
    'Keyword_Keyword_SelectAll_Process_Interface
    '================================================
    Sub Keyword_Keyword_SelectAll_Interface_chkAllKeyword_Fill(ByVal bValue As Boolean)
        chkAllKeyword.Checked = bValue
    End Sub
    Function Keyword_Keyword_SelectAll_Interface_chkAllKeyword_Get() As Boolean
        Keyword_Keyword_SelectAll_Interface_chkAllKeyword_Get = chkAllKeyword.CheckState
    End Function
#End Region

#Region "Keyword_Command"
#Region "Keyword_Command_Keyword"
#End Region


#End Region

#Region "Keyword_Command"
    ''' <summary>
    ''' Changing the command re-runs the custom setup, which first hides the note label, path box
    ''' and Browse button.
    ''' </summary>
    Private Sub cmbCommandKeywordCommand_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cmbCommandKeywordCommand.SelectedIndexChanged
        Keyword_Command_Custom_Logic_Start()
    End Sub

    ''' <summary>
    ''' Dispatches on the trimmed command text. The first matching branch wins, and text matching no
    ''' branch does nothing.
    ''' </summary>
    Private Sub btnGoKeywordCommand_Click_1(sender As Object, e As EventArgs) Handles btnGoKeywordCommand.Click
        ' An empty or all-space command only shows a message.
        If Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "" Then
            MsgBox("Empty Command")
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Import Keyword" Then
            Keyword_Command_ImportKeyword_Logic_Start()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Like" Or _
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Not Like" Or _
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Volume - >=" Or _
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Volume - <=" Or _
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Bid - >=" Or _
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Bid - <=" Then
            Keyword_Command_Filter_Logic_Start()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Select Result - By Count" Or _
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Select Result - No Status" Then
            Keyword_Command_Select_Logic_Select()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Select Result - By Note" Then
            Keyword_Command_SelectByNote_Logic_Select()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Select Result - By Status" Then
            Keyword_Command_SelectByStatus_Logic_Select()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Send Result To Output - Add" Or _
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Send Result To Output - New" Then
            Keyword_Command_SendToOutput_Logic_Start()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Copy - Selected" Or _
           Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Move Result - Selected" Then
            Keyword_Command_MoveResult_Logic_Start()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Delete Duplicate" Then
            Keyword_Command_DeleteDuplicate_Logic_DeleteDuplicate()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Get Google Suggest" Then
            Keyword_GetGoogleSuggest_Process_Start()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Select" Or _
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Select Result - No Status" Then
            Keyword_Command_Select_Logic_Select()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Send Result To Output - Add" Or _
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Send Result To Output - New" Then
            Keyword_Command_SendToOutput_Logic_Start()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Delete Duplicate" Then
            Keyword_Command_DeleteDuplicate_Logic_DeleteDuplicate()
        End If
    End Sub

#End Region


#Region "Keyword_Command_Process"
    ''' <summary>
    ''' Fills the command list before the import routine is set up.
    ''' </summary>
    Sub Keyword_Command_Process_Init()
        Keyword_Command_Interface_cmbCommandKeywordCommand_FillOption()

        Keyword_Command_ImportKeyword_Process_Init()
    End Sub
#End Region


#Region "Keyword_Command_Interface"
#Region "cmbCommandKeyword"
    Sub Keyword_Command_Interface_cmbCommandKeywordCommand_Add(ByVal sValue As String)
        cmbCommandKeywordCommand.Items.Add(sValue)
    End Sub
    Sub Keyword_Command_Interface_cmbCommandKeywordCommand_Fill(ByVal sValue As String)
        cmbCommandKeywordCommand.Text = sValue
    End Sub
    ''' <summary>
    ''' Clears the list before adding, so calling this again does not duplicate entries.
    ''' </summary>
    Sub Keyword_Command_Interface_cmbCommandKeywordCommand_FillOption()
        Keyword_Command_Interface_cmbCommandKeywordCommand_Clear()

        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Filter Result - By Like")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Filter Result - By Not Like")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Filter Result - By Volume - >=")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Filter Result - By Volume - <=")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Filter Result - By Bid - >=")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Filter Result - By Bid - <=")

        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Import Keyword")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Move Result - Selected")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Select Result - By Count")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Select Result - No Status")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Select Result - By Note")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Select Result - By Status")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Select Result - No Status")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Send Result To Output - Add")
        Keyword_Command_Interface_cmbCommandKeywordCommand_Add("Send Result To Output - New")

    End Sub
    Function Keyword_Command_Interface_cmbCommandKeywordCommand_Get() As String
        ' The text is trimmed so stray spaces around a typed command do not stop the dispatcher
        ' from matching it.
        Keyword_Command_Interface_cmbCommandKeywordCommand_Get = cmbCommandKeywordCommand.Text.Trim
    End Function
    Sub Keyword_Command_Interface_cmbCommandKeywordCommand_Clear()
        cmbCommandKeywordCommand.Items.Clear()
    End Sub
#End Region

#Region "cmbValue1KeywordCommand"
    Sub Keyword_Command_Interface_cmbValue1KeywordCommand_Add(ByVal sValue As String)
        cmbValue1KeywordCommand.Items.Add(sValue)
    End Sub
    Sub Keyword_Command_Interface_cmbValue1KeywordCommand_Fill(ByVal sValue As String)
        cmbValue1KeywordCommand.Text = sValue
    End Sub
    ''' <summary>
    ''' Offers the whole numbers 0 through 1000 inclusive, 1001 entries, as selectable amounts; the
    ''' combo's text can still be typed freely.
    ''' </summary>
    Sub Keyword_Command_Interface_cmbValue1KeywordCommand_FillOptionNumber()
        Keyword_Command_Interface_cmbValue1KeywordCommand_Clear()

        For intX = 0 To 1000
            Keyword_Command_Interface_cmbValue1KeywordCommand_Add(CStr(intX))
        Next
    End Sub
    Sub Keyword_Command_Interface_cmbValue1KeywordCommand_FillOptionStatus()
        Keyword_Command_Interface_cmbValue1KeywordCommand_Clear()

        ' Status choices here come from tblKeywordList, not from tblKeyword as in the status
        ' combo.
        sSql = "SELECT DISTINCT sUsedStatus FROM tblKeywordList ORDER BY sUsedStatus "
        Db_Data_Execute("Select", sSql)
        For intX = 0 To mDb.dtQuery.Rows.Count - 1
            Keyword_Command_Interface_cmbValue1KeywordCommand_Add(mDb.dtQuery.Rows(intX).Item("sUsedStatus"))
        Next
    End Sub
    Function Keyword_Command_Interface_cmbValue1KeywordCommand_Get() As String
        Keyword_Command_Interface_cmbValue1KeywordCommand_Get = cmbValue1KeywordCommand.Text
    End Function
    Sub Keyword_Command_Interface_cmbValue1KeywordCommand_Clear()
        cmbValue1KeywordCommand.Items.Clear()
    End Sub
#End Region
#End Region

#Region "Keyword_Keyword_Interface"
#Region "Keyword_Keyword_Interface_lblNoteKeywordMain"
    Sub Keyword_Keyword_Interface_lblNoteKeywordMain_Fill(ByVal sValue As String)
        lblNoteKeywordCommand.Text = sValue
    End Sub
#End Region
#End Region

#Region "Keyword_Command_Custom"
    ''' <summary>
    ''' Hides the optional controls first, then lets the Set step show the ones the chosen command
    ''' needs.
    ''' </summary>
    Sub Keyword_Command_Custom_Logic_Start()
        Keyword_Command_Custom_Logic_Reset()
        Keyword_Command_Custom_Logic_Set()
    End Sub
    Sub Keyword_Command_Custom_Logic_Reset()
        lblNoteKeywordCommand.Visible = False
        txtPathKeywordCommand.Visible = False
        btnBrowse.Visible = False
    End Sub

#End Region


#End Region

End Class
