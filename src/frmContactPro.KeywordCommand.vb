Imports System.Xml
Imports System.Xml.XPath
Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Id of the keyword list that the filter, import, suggestion and duplicate commands act on. It
    ''' is -1 when no list is selected, and the import refuses to run in that case.
    ''' </summary>
    Dim iCurKeywordListId As Long
    ''' <summary>
    ''' The three column indexes are zero-based positions in a tab-split line, and -1 means the file
    ''' type defines no such column. iStartRow is counted from 1. The last field holds the target
    ''' list id for a move.
    ''' </summary>
    Dim iKeywordColumn, iVolumeColumn, iBidColumn, iStartRow, iTargetKeywordListIdKeywordOthersMove As Long
    Dim asOutput() As String

    ''' <summary>
    ''' Prepares the prompt label and the value combo for the chosen command. Commands with no
    ''' branch here leave the controls as they were. The two Send Result To Output commands match a
    ''' branch but change nothing.
    ''' </summary>
    Public Sub Keyword_Command_Custom_Logic_Set()
        If Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Bid - >=" Or Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Bid - <=" Then
            lblNoteKeywordCommand.Visible = True
            lblNoteKeywordCommand.Text = "[Select Bid Amount]"
            Keyword_Command_Interface_cmbValue1KeywordCommand_FillOptionNumber()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Like" Or Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Not Like" Then
            lblNoteKeywordCommand.Visible = True
            lblNoteKeywordCommand.Text = "[Enter Phrase]"
            Keyword_Command_Interface_cmbValue1KeywordCommand_Clear()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Volume - >=" Or Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Filter Result - By Volume - <=" Then
            lblNoteKeywordCommand.Visible = True
            lblNoteKeywordCommand.Text = "[Enter Volume]"
            Keyword_Command_Interface_cmbValue1KeywordCommand_FillOptionNumber()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Import Keyword" Then
            ' Only the import command shows the browse button and the path box, because only it
            ' reads a file.
            btnBrowse.Visible = True
            lblNoteKeywordCommand.Visible = True
            txtPathKeywordCommand.Visible = True
            lblNoteKeywordCommand.Text = "[Select File Type]"
            Keyword_Command_ImportKeyword_Interface_cmbValue1KeywordCommand_FillKeywordFileType()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Move Result - Selected" Then
            lblNoteKeywordCommand.Visible = True
            lblNoteKeywordCommand.Text = "[Select Keyword List]"
            Keyword_Command_MoveResult_Interface_cmbValue1KeywordCommand_FillOption()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Select Result - By Count" Then
            lblNoteKeywordCommand.Visible = True
            lblNoteKeywordCommand.Text = "[Select No Of Results]"
            Keyword_Command_Interface_cmbValue1KeywordCommand_FillOptionNumber()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Select Result - By Status" Then
            lblNoteKeywordCommand.Visible = True
            lblNoteKeywordCommand.Text = "[Select Status]"
            Keyword_Command_SelectByStatus_Process_FillOpt()
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Select Result - By Note" Then
            lblNoteKeywordCommand.Visible = True
            lblNoteKeywordCommand.Text = "[Select Note]"
            Keyword_Command_SelectByNote_Process_FillOpt()

        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Send Result To Output - Add" Or Keyword_Command_Interface_cmbCommandKeywordCommand_Get() = "Send Result To Output - New" Then

        End If
    End Sub

    ''' <summary>
    ''' The write happens first. SelectAll is then called with False, and the grid is refilled last
    ''' so it shows the values just written.
    ''' </summary>
    Public Sub Keyword_Keyword_BulkUpdate_Logic_BulkUpdateNote()
        Keyword_Keyword_BulkUpdate_Process_BulkUpdateNote()
        Keyword_Keyword_SelectAll_Process_Start(False)
        Keyword_Keyword_Process_Fill()
    End Sub

    Public Sub Keyword_Keyword_BulkUpdate_Logic_BulkUpdateStatus()
        Keyword_Keyword_BulkUpdate_Process_BulkUpdateStatus()
        Keyword_Keyword_SelectAll_Process_Start(False)
        Keyword_Keyword_Process_Fill()
    End Sub

    ''' <summary>
    ''' Each checked row gets its own UPDATE that sets sUsedStatus to the status combo text. Quotes
    ''' in that text are doubled, so "it's" is stored as "it's".
    ''' </summary>
    Public Sub Keyword_Keyword_BulkUpdate_Process_BulkUpdateNote()
        Dim i As Integer
        Dim sSql As String

        ' The loop ends at Count - 2, so the last grid row is never checked.
        For i = 0 To dgKeyword.Rows.Count - 2
            If dgKeyword.Rows(i).Cells("bSelected").Value = True Then
                sSql = "UPDATE tblKeyword SET sUsedStatus = '" & Replace(Keyword_Keyword_Interface_cmbStatusKeyword_Get, "'", "''") & "' "
                sSql = sSql & "WHERE iKeywordId = " & dgKeyword.Rows(i).Cells("iKeywordId").Value
                Db_Data_Execute("Update", sSql)
            End If
        Next
    End Sub

    Public Sub Keyword_Keyword_BulkUpdate_Process_BulkUpdateStatus()
        Dim i As Integer
        Dim sSql As String
        For i = 0 To dgKeyword.Rows.Count - 1
            If dgKeyword.Rows(i).Cells("bSelected").Value = True Then
                sSql = "UPDATE tblKeyword SET sUsedStatus = '" & Replace(Keyword_Keyword_Interface_cmbStatusKeyword_Get, "'", "''") & "' "
                sSql = sSql & "WHERE iKeywordId = " & dgKeyword.Rows(i).Cells("iKeywordId").Value
                Db_Data_Execute("Update", sSql)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Validation comes first, so an empty or non-numeric value never reaches the SQL text.
    ''' </summary>
    Public Sub Keyword_Command_Filter_Logic_Start()
        If Not Keyword_Command_Filter_Helper_IsValid() Then
            Exit Sub
        End If
        Keyword_Command_Filter_Process_Fill()
    End Sub

    ''' <summary>
    ''' The order matters: the query fills dtKeywords, the grid is then built from it, and only then
    ''' is the record count label set.
    ''' </summary>
    Public Sub Keyword_Command_Filter_Process_Fill()
        Keyword_Command_Filter_Data_Open()
        Keyword_Keyword_Interface_dgKeyword_Fill()
        Keyword_RecordCount_lblRecordCountKeyword_Fill()
    End Sub

    '**************************************************************************tblKeyword
    Public Sub Keyword_Command_Filter_Data_Open()
        ' The table is emptied before the new select, so rows from a previous filter do not stay
        ' in it.
        dtKeywords.Clear()
        Dim sSql As String
        ' Every filter is limited to the current category and list. A command that matches none of
        ' the six filters below adds no condition, so the whole list is returned.
        sSql = "SELECT * FROM tblKeyword WHERE iCategoryId = " & iCurCategoryId
        sSql = sSql & " AND iKeywordListId = " & iCurKeywordListId
        If Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Like" Then
            ' The phrase is wrapped in % on both sides, so it can match anywhere in the keyword.
            ' For example, "shoe" matches both "red shoes" and "shoe rack".
            sSql = sSql & " AND sKeyword LIKE '%" & Replace(Keyword_Command_Interface_cmbValue1KeywordCommand_Get, "'", "''") & "%' "

        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Not Like" Then
            sSql = sSql & " AND sKeyword NOT LIKE '%" & Replace(Keyword_Command_Interface_cmbValue1KeywordCommand_Get, "'", "''") & "%' "
        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Volume - >=" Then
            ' The number is appended as typed. IsValid has already checked it with IsNumeric, so
            ' 500 gives "AND iVolume >= 500".
            sSql = sSql & " AND iVolume >= " & Keyword_Command_Interface_cmbValue1KeywordCommand_Get

        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Volume - <=" Then
            sSql = sSql & " AND iVolume <= " & Keyword_Command_Interface_cmbValue1KeywordCommand_Get

        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Bid - >=" Then
            sSql = sSql & " AND iBid >= " & Keyword_Command_Interface_cmbValue1KeywordCommand_Get

        ElseIf Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Bid - <=" Then
            sSql = sSql & " AND iBid <= " & Keyword_Command_Interface_cmbValue1KeywordCommand_Get
        End If
        ' The rows come back grouped by status text.
        sSql = sSql & " ORDER BY sUsedStatus "
        mDb.Db_Select(sSql, dtKeywords)
    End Sub

    ''' <summary>
    ''' The result defaults to True and only the checks below turn it False. The empty check applies
    ''' to every command. The numeric check applies only to the volume and bid filters, because only
    ''' those put the value into the SQL unquoted.
    ''' </summary>
    Public Function Keyword_Command_Filter_Helper_IsValid() As Boolean
        Keyword_Command_Filter_Helper_IsValid = True
        If Keyword_Command_Interface_cmbValue1KeywordCommand_Get.Length = 0 Then
            MsgBox("Input Is Empty")
            Return False
        End If

        If Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Volume - >=" Or _
            Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Volume - <=" Or _
            Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Bid - >=" Or _
            Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Filter Result - By Bid - <=" Then

            If Not IsNumeric(Keyword_Command_Interface_cmbValue1KeywordCommand_Get) Then
                MsgBox("Please Enter A Number")
                Return False
            End If
        End If

    End Function

    'Commands

    Private Sub btnBrowse_Click_2(sender As System.Object, e As System.EventArgs) Handles btnBrowse.Click
        ' Choosing a file only fills the path box. The file is not read until the import command
        ' runs.
        If dlgOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Keyword_Command_ImportKeyword_Interface_txtPathKeywordCommand_Fill(dlgOpenFile.FileName.ToString)
        End If
    End Sub

    ''' <summary>
    ''' The column layout must be loaded before the file is read, because the import uses those
    ''' indexes to split each line.
    ''' </summary>
    Public Sub Keyword_Command_ImportKeyword_Logic_Start()
        If Not Keyword_Command_Import_Helper_IsValid() Then
            Exit Sub
        End If

        Keyword_Command_ImportKeyword_Process_SetReportColumns()
        Keyword_Command_ImportKeyword_Process_Start()
        Keyword_Keyword_Process_Fill()
    End Sub

    Public Sub Keyword_Command_ImportKeyword_Process_Init()
        Keyword_Command_ImportKeyword_Interface_cmbValue1KeywordCommand_FillKeywordFileType()
    End Sub

    ''' <summary>
    ''' All four values are reset to -1 first, so a file type without a settings row, or with null
    ''' columns, does not inherit the previous file type's layout. Only the first matching row is
    ''' used.
    ''' </summary>
    Public Sub Keyword_Command_ImportKeyword_Process_SetReportColumns()
        iKeywordColumn = -1
        iVolumeColumn = -1
        iBidColumn = -1
        iStartRow = -1

        sSql = "SELECT * FROM tblSettingReport WHERE sName = '" & Replace(Keyword_Command_Interface_cmbValue1KeywordCommand_Get, "'", "''") & "' "

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            If Not IsDBNull(mDb.dtQuery.Rows(0)("iKeywordColumn")) Then
                iKeywordColumn = mDb.dtQuery.Rows(0)("iKeywordColumn")
            End If

            If Not IsDBNull(mDb.dtQuery.Rows(0)("iVolumeColumn")) Then
                iVolumeColumn = mDb.dtQuery.Rows(0)("iVolumeColumn")
            End If

            If Not IsDBNull(mDb.dtQuery.Rows(0)("iBidColumn")) Then
                iBidColumn = mDb.dtQuery.Rows(0)("iBidColumn")
            End If

            If Not IsDBNull(mDb.dtQuery.Rows(0)("iStartRow")) Then
                iStartRow = mDb.dtQuery.Rows(0)("iStartRow")
            End If

        End If
    End Sub

    ''' <summary>
    ''' The whole file is read at once and each line is split on tabs. lTotalRows counts lines from
    ''' 1, so iStartRow = 2 skips the first line, while -1, 0 or 1 keeps every line.
    ''' </summary>
    Public Sub Keyword_Command_ImportKeyword_Process_Start()
        Dim asFile() As String = IO.File.ReadAllLines(Keyword_Command_ImportKeyword_Interface_txtPathKeywordCommand_Get())
        Dim i As Integer, lTotalRows As Long
        Dim asColumn(), asKeyword() As String

        Dim asKeywords(), sSql, sVolume(), sBid() As String
        Dim iVolume, iBid As Long

        For Each sLine As String In asFile

            lTotalRows = lTotalRows + 1

            If lTotalRows >= iStartRow Then

                asColumn = sLine.Split(vbTab)

                ' The keyword, volume and bid arrays grow together, one entry per kept line, so
                ' index i refers to the same line in each of them. With keyword column 0 and
                ' volume column 1, the line "red shoes<TAB>1200" gives "red shoes" and "1200".
                Array_Add(asKeywords, asColumn(iKeywordColumn))
                If iVolumeColumn > -1 Then
                    Array_Add(sVolume, asColumn(iVolumeColumn).Trim)
                End If

                If iBidColumn > -1 Then
                    Array_Add(sBid, asColumn(iBidColumn).Trim)
                End If

            End If
        Next
        ' If no line reached iStartRow, the keyword array was never created and there is nothing
        ' to insert.
        If IsNothing(asKeywords) Then Exit Sub

        For i = 0 To asKeywords.Length - 1
            ' Single quotes are removed rather than doubled, so "men's" is looked up and stored as
            ' "mens".
            If asKeywords(i).Contains("'") Then
                asKeywords(i) = asKeywords(i).Replace("'", "")
            End If

            ' A keyword that the helper reports as already available is skipped. Logic_Add uses
            ' the same check for its "Already Available" message.
            If Not Keyword_Keyword_Helper_IsKeywordAvailable(asKeywords(i)) Then
                iVolume = 0
                If iVolumeColumn > -1 Then
                    ' Volume and bid start at 0 for each keyword. They are taken from the file
                    ' only when the file type defines that column and the cell is not blank. The
                    ' text is converted to Long on assignment, so "1200" becomes 1200.
                    If sVolume(i).Length = 0 Then
                        iVolume = 0
                    Else
                        iVolume = sVolume(i)
                    End If
                End If

                iBid = 0
                If iBidColumn > -1 Then
                    If sBid(i).Length = 0 Then
                        iBid = 0
                    Else
                        iBid = sBid(i)
                    End If
                End If

                ' iLength is the number of space-separated words, so "red running shoes" stores 3.
                asKeyword = asKeywords(i).Split(" ")

                sSql = "INSERT INTO tblKeyword(iCategoryId,iKeywordListId,sKeyword,iLength,iVolume,iBid) VALUES("
                sSql = sSql & iCurCategoryId & ","
                sSql = sSql & iCurKeywordListId & ",'"
                sSql = sSql & asKeywords(i) & "',"
                sSql = sSql & asKeyword.Length & ","
                sSql = sSql & iVolume & ","
                sSql = sSql & iBid & ")"
                Db_Data_Execute("Insert", sSql)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The list check comes before the file check, so a missing list is reported even when the path
    ''' is also wrong.
    ''' </summary>
    Public Function Keyword_Command_Import_Helper_IsValid() As Boolean
        Keyword_Command_Import_Helper_IsValid = True

        If iCurKeywordListId = -1 Then
            Keyword_Command_Import_Helper_IsValid = False
            MsgBox("Please Select A Keyword List")
        ElseIf Not IO.File.Exists(Keyword_Command_ImportKeyword_Interface_txtPathKeywordCommand_Get) Then
            Keyword_Command_Import_Helper_IsValid = False
            MsgBox("Import File Does Not Exist")
        End If
    End Function

    ''' <summary>
    ''' The names listed here are the sName values that SetReportColumns later looks up, so the
    ''' chosen entry decides the column layout used by the import.
    ''' </summary>
    Public Sub Keyword_Command_ImportKeyword_Interface_cmbValue1KeywordCommand_FillKeywordFileType()
        Keyword_Command_Interface_cmbValue1KeywordCommand_Clear()

        sSql = "SELECT DISTINCT sName FROM tblSettingReport ORDER BY sName "
        Db_Data_Execute("Select", sSql)

        For i = 0 To mDb.dtQuery.Rows.Count - 1
            Keyword_Command_Interface_cmbValue1KeywordCommand_Add(mDb.dtQuery.Rows(i)("sName"))
        Next
    End Sub

    Public Sub Keyword_Command_ImportKeyword_Interface_txtPathKeywordCommand_Fill(ByVal sValue As String)
        txtPathKeywordCommand.Text = sValue
    End Sub

    Public Function Keyword_Command_ImportKeyword_Interface_txtPathKeywordCommand_Get() As String
        Return txtPathKeywordCommand.Text.Trim()
    End Function

    Private Sub Keyword_Command_DeleteDuplicate_Logic_DeleteDuplicate()
        Keyword_Command_DeleteDuplicate_Process_DeleteDuplicate()
        Keyword_Keyword_Process_Fill()
    End Sub

    ''' <summary>
    ''' For each sKeyword in the current list, only the row with the highest iKeywordId is kept. If
    ''' "shoes" has ids 4 and 9, id 4 is deleted. The single parameter supplies the "?" in the
    ''' subquery. The parameters are cleared before and after so none are left for the next command.
    ''' </summary>
    Public Sub Keyword_Command_DeleteDuplicate_Process_DeleteDuplicate()

        Dim sSql As String
        sSql = "DELETE * FROM tblKeyword WHERE iKeywordId NOT IN ( SELECT MAX(iKeywordId) FROM tblKeyword WHERE iKeywordListId = ? GROUP BY sKeyword) AND iKeywordListId = " & iCurKeywordListId
        cmCategory.Parameters.Clear()
        cmCategory.Parameters.AddWithValue("?", iCurKeywordListId)
        Db_Data_Execute("Delete", sSql)
        cmCategory.Parameters.Clear()
    End Sub

    Public Sub Keyword_GetGoogleSuggest_Process_Start()
        Keyword_GetGoogleSuggest_Process_GetGoogleSuggest()
        Keyword_Keyword_Process_Fill()
    End Sub

    ''' <summary>
    ''' The current keyword list name is sent to Google's toolbar completion service. The XML reply
    ''' is read with DTDs ignored. The data attribute of each suggestion element is inserted into
    ''' the current list. Unlike the import, there is no check for keywords already in the list.
    ''' </summary>
    Public Sub Keyword_GetGoogleSuggest_Process_GetGoogleSuggest()
        Dim path As String = "http://google.com/complete/search?output=toolbar&q=" & Keyword_List_Interface_cmbKeyword_List_Get()
        Dim oSettings As New XmlReaderSettings()
        oSettings.DtdProcessing = DtdProcessing.Ignore
        Dim myXPathDoc As XPathDocument
        Using oReader As XmlReader = XmlReader.Create(path, oSettings)
            myXPathDoc = New XPathDocument(oReader)
        End Using
        Dim myXPathNav = myXPathDoc.CreateNavigator

        Dim itService As XPathNodeIterator
        itService = myXPathNav.Select("/toplevel/CompleteSuggestion/suggestion")


        Do While (itService.MoveNext)
            sSql = "INSERT INTO tblKeyword(iCategoryId,iKeywordListId,sKeyword) VALUES("
            sSql = sSql & iCurCategoryId & ","
            sSql = sSql & iCurKeywordListId & ",'"
            sSql = sSql & Replace(itService.Current.GetAttribute("data", ""), "'", "''") & "')"
            Db_Data_Execute("Insert", sSql)
        Loop
    End Sub

    Public Sub Keyword_Command_Select_Logic_Select()
        Keyword_Command_Process_Select()
    End Sub

    ''' <summary>
    ''' Offers 31 counts: 1 to 19 one by one, then 20 to 45 in steps of 5, then 50 to 100 in steps
    ''' of 10.
    ''' </summary>
    Public Sub Keyword_Command_Select_Process_FillOpt()
        Dim i As Integer

        Keyword_Command_Interface_cmbValue1KeywordCommand_Clear()

        For i = 1 To 19
            Keyword_Command_Interface_cmbValue1KeywordCommand_Add(i)
        Next

        For i = 20 To 49 Step 5
            Keyword_Command_Interface_cmbValue1KeywordCommand_Add(i)
        Next

        For i = 50 To 100 Step 10
            Keyword_Command_Interface_cmbValue1KeywordCommand_Add(i)
        Next
    End Sub

    ''' <summary>
    ''' Unchecked rows are checked in grid order until the chosen count is reached. Rows that are
    ''' already checked are skipped and do not count. If rows 0 and 2 are checked and the value is
    ''' 2, rows 1 and 3 get checked. For "Select Result - No Status", rows with any status text are
    ''' also skipped.
    ''' </summary>
    Public Sub Keyword_Command_Process_Select()
        Dim iSelectedRow As Long = 0
        Dim i As Integer
        Dim sSql As String

        For i = 0 To dgKeyword.Rows.Count - 2
            If dgKeyword.Rows(i).Cells("bSelected").Value = False AndAlso Not (Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Select Result - No Status" AndAlso dgKeyword.Rows(i).Cells("sUsedStatus").Value.ToString <> "") Then

                iSelectedRow = iSelectedRow + 1
                ' The combo text is converted to a number for this comparison. Rows past the count
                ' are still visited but left unchanged.
                If iSelectedRow <= Keyword_Command_Interface_cmbValue1KeywordCommand_Get() Then
                    dgKeyword.Rows(i).Cells("bSelected").Value = True

                    ' Both the grid cell and the database row are set, so the check survives a
                    ' refill.
                    sSql = "UPDATE tblKeyword SET bSelected = True WHERE iKeywordId = " & dgKeyword.Rows(i).Cells("iKeywordId").Value
                    If Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Select Result - No Status" Then
                        ' The extra condition makes the database skip the write for a row whose
                        ' status is not empty.
                        sSql = sSql & " AND sUsedStatus = ''"
                    End If

                    Db_Data_Execute("Update", sSql)
                End If

            End If
        Next
    End Sub

    Public Sub Keyword_Command_SelectByStatus_Logic_Select()
        Keyword_Command_SelectByStatus_Process_Select()
    End Sub

    ''' <summary>
    ''' A blank entry is added first, then each non-empty status used in the category, sorted.
    ''' Choosing the blank entry selects rows whose status reads as empty.
    ''' </summary>
    Public Sub Keyword_Command_SelectByStatus_Process_FillOpt()
        Keyword_Command_Interface_cmbValue1KeywordCommand_Clear()

        Dim sSql As String
        sSql = "SELECT DISTINCT sUsedStatus FROM tblKeyword WHERE iCategoryId = " & iCurCategoryId & " AND Len(sUsedStatus) > 0   ORDER BY sUsedStatus"
        Db_Data_Execute("Select", sSql)
        Keyword_Command_Interface_cmbValue1KeywordCommand_Add("")
        For i = 0 To mDb.dtQuery.Rows.Count - 1
            Keyword_Command_Interface_cmbValue1KeywordCommand_Add(mDb.dtQuery.Rows(i)("sUsedStatus"))
        Next
    End Sub

    ''' <summary>
    ''' Rows whose status matches the combo text are checked in the grid and in the database. Other
    ''' rows keep their current check. A null cell is skipped, while a DBNull value turns into ""
    ''' and so matches the blank option.
    ''' </summary>
    Public Sub Keyword_Command_SelectByStatus_Process_Select()
        Dim iSelectedRow As Long = 0
        Dim i As Integer
        Dim sSql As String

        For i = 0 To dgKeyword.Rows.Count - 1
            If Not IsNothing(dgKeyword.Rows(i).Cells("sUsedStatus").Value) Then
                If dgKeyword.Rows(i).Cells("sUsedStatus").Value.ToString = Keyword_Command_Interface_cmbValue1KeywordCommand_Get Then
                    dgKeyword.Rows(i).Cells("bSelected").Value = True

                    sSql = "UPDATE tblKeyword SET bSelected = True WHERE iKeywordId = " & dgKeyword.Rows(i).Cells("iKeywordId").Value
                    Db_Data_Execute("Update", sSql)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The output data is built first, then asOutput is handed to the output tab, and that tab is
    ''' brought to the front.
    ''' </summary>
    Public Sub Keyword_Command_SendToOutput_Logic_Start()
        Keyword_Command_SendToOutput_Process_Start()
        OutputInput_Process_Fill(asOutput)

        tabApp.SelectTab("tabOutputInput")
    End Sub

    Public Sub Keyword_Command_SendToOutput_Process_FillOpt()
    End Sub

    Public Sub Keyword_Command_SendToOutput_Process_Start()
        Dim i As Integer

        ' Both send commands clear the output data before the checked keywords are added.
        If Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Send Result To Output - New" Or Keyword_Command_Interface_cmbCommandKeywordCommand_Get = "Send Result To Output - Add" Then
            OutputInput_Data_Clear()
        End If

        For i = 0 To dgKeyword.Rows.Count - 2
            If dgKeyword.Rows(i).Cells("bSelected").Value = True Then
                OutputInput_Data_Add(dgKeyword.Rows(i).Cells("sKeyword").Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the rows highlighted in the grid rather than the check column, and always replaces the
    ''' output.
    ''' </summary>
    Public Sub Keyword_Command_SendToOutput_Process_OutputSelected()
        Dim oOtherRow As DataGridViewRow

        OutputInput_Data_Clear()

        For Each oOtherRow In dgKeyword.SelectedRows
            OutputInput_Data_Add(oOtherRow.Cells("sKeyword").Value)
        Next
    End Sub

    ''' <summary>
    ''' Writes the opposite of the cell's current value. A cell showing True produces "SET bSelected
    ''' = False", because the Boolean is turned into its text.
    ''' </summary>
    Public Sub Keyword_Selected_Process_UpdateSelected()
        Dim bValue As Boolean
        If dgKeyword.CurrentRow.Cells("bSelected").Value = True Then
            bValue = False
        Else
            bValue = True
        End If

        Db_Data_Execute("Update", "UPDATE tblKeyword SET bSelected = " & bValue & " WHERE iKeywordId = " & dgKeyword.CurrentRow.Cells("iKeywordId").Value)
    End Sub

    ''' <summary>
    ''' If no list with the chosen name exists in the category, one is created first so the id
    ''' lookup finds it. The target id is stored before the move runs. The list combo is reloaded so
    ''' that a newly created list appears in it.
    ''' </summary>
    Public Sub Keyword_Command_MoveResult_Logic_Start()
        If Not Keyword_List_Helper_IsKeywordListNameAvailable(Keyword_Command_Interface_cmbValue1KeywordCommand_Get()) Then
            Keyword_List_Helper_CreateNewKeywordList(Keyword_Command_Interface_cmbValue1KeywordCommand_Get())
        End If

        iTargetKeywordListIdKeywordOthersMove = Keyword_Keyword_Helper_GetKeywordListId(Keyword_Command_Interface_cmbValue1KeywordCommand_Get())

        Keyword_Command_MoveResult_Process_Start()
        Keyword_Keyword_Process_Fill()
        Keyword_List_Interface_cmbKeyword_List_FillOption()
    End Sub
End Class
