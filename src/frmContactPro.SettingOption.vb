' Manages the settings grid for two lists, excluded URLs (tblSettingExclude) and report column
' layouts (tblSettingReport). It also holds trial-mode limits, help and upgrade links, an ad
' browser, URL-category lookups and the auto-login setting. Each list's SetUp binds
' dgSettingOption to its DataTable and calls its Fill, which reloads the table and refreshes the
' grid and count. Each Expand validates the input boxes, runs the operation named in the operation
' combo, then calls Fill again. The shared sSql and mDb.dtQuery are replaced by every
' Db_Data_Execute, so each method reads the result rows right after its own query.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

#Region "Declare"

    ''' <summary>
    ''' Whether the exclude list is switched on. SettingList_Exclude_Process_Fill sets it from
    ''' tblValue before SettingOption_Exclude_Process_FillArray reads it, so the array reflects the
    ''' flag as of the latest fill.
    ''' </summary>
    Dim bOnSettingOption As Boolean

#End Region

#Region "SettingOption Exclude Code"

    ''' <summary>
    ''' The Url check runs before any operation, so even Clear shows the message and stops when the
    ''' box is empty. An operation text matching none of the four choices changes nothing, but the
    ''' refill below still runs.
    ''' </summary>
    Sub SettingList_Exclude_Process_Expand()

        'On SettingList
        If SettingList_Exclude_Helper_IsValid() = False Then Exit Sub

        'Add,Update,Delete
        If SettingList_Interface_cmbSettingOption_Get() = "Add" Then
            ' Inserts the box's text as a new exclude row.
            SettingOption_Exclude_Process_Add()
        ElseIf SettingList_Interface_cmbSettingOption_Get() = "Update" Then
            ' Update and Delete act on the grid's current row, not on a row found by the box's
            ' text.
            SettingOption_Exclude_Process_Update()
        ElseIf SettingList_Interface_cmbSettingOption_Get() = "Delete" Then
            SettingOption_Exclude_Process_Delete()
        ElseIf SettingList_Interface_cmbSettingOption_Get() = "Clear" Then
            ' Clear only empties the input box and leaves the database untouched.
            SettingOption_Exclude_Process_Clear()
        End If

        'Fill Value Again After Save
        SettingList_Exclude_Process_Fill()

    End Sub

    'Setup
    Sub SettingList_Exclude_Process_SetUp()

        'Set DataGrid Columns
        dgSettingOption.DataSource = dtExclude

        'Fill Value From Db To DataGrid
        SettingList_Exclude_Process_Fill()

        'Make Control's Visible
        lblSettingOption1.Visible = True
        ' Only the first label and combo pair is used for excludes; the report setup shows all
        ' five.
        cmbSettingOption1.Visible = True
        lblSettingOption1.Text = "Url:"

        'Hide Column
        dgSettingOption.Columns("iExcludeId").Visible = False

        'Set Column Width
        dgSettingOption.Columns("sExclude").Width = 300

        'Set Column Name
        dgSettingOption.Columns("sExclude").HeaderText = "Url"


        'Turn On And Off Excludes
        chkOnSettingList.Visible = True

    End Sub

    Sub SettingList_Exclude_Process_UpdateOn()

        ' The checkbox getter's result is joined into the statement text, so that text is what
        ' iValue receives. The row is found by its group and description pair.
        Dim sSql As String = "UPDATE tblValue SET iValue = " & SettingList_Interface_chkOnSettingList_Get() & " WHERE sGroup = 'Exclude' AND sDesc = 'On'"

        Db_Data_Execute("Select", sSql)
    End Sub

    Sub SettingList_Exclude_Process_Fill()

        ' Reset first, so a missing row or a null iValue leaves the list treated as off.
        bOnSettingOption = False
        sSql = "SELECT iValue FROM tblValue WHERE sGroup = 'Exclude' AND sDesc = 'On'"

        Db_Data_Execute("Select", sSql)

        ' Only the first returned row is read; an empty result leaves the checkbox as it was.
        If mDb.dtQuery.Rows.Count > 0 Then
            If IsDBNull(mDb.dtQuery.Rows(0).Item("iValue")) = False Then
                ' CBool maps any nonzero number to True and zero to False, so a stored -1 or 1
                ' both turn the list on.
                bOnSettingOption = CBool(mDb.dtQuery.Rows(0).Item("iValue"))
                SettingList_Interface_chkOnSettingList_Fill(bOnSettingOption)
            End If
        End If

        'Open SettingOption
        SettingOption_Exclude_Data_Open()

        ' The grid and the record count are refreshed only after dtExclude has been reloaded, so
        ' they show the new rows.
        SettingOption_Interface_dgSettingOption_Fill()

        SettingOption_RecordCount_lblRecordCountSettingOption_Fill()

        ' Runs last because it issues its own query, which replaces mDb.dtQuery, and it depends on
        ' bOnSettingOption being set above.
        SettingOption_Exclude_Process_FillArray()

    End Sub

    'Add 
    Sub SettingOption_Exclude_Process_Add()

        ' Doubling each single quote keeps the text inside the SQL literal; for example, O'Neil
        ' becomes 'O''Neil'.
        Dim sSql As String = "INSERT INTO tblSettingExclude(sExclude) VALUES('" & Replace(SettingOption_Path_Interface_cmbSettingOption1_Get(), "'", "''") & "')"

        Db_Data_Execute("Insert", sSql)
    End Sub

    'Update
    Sub SettingOption_Exclude_Process_Update()

        'Update
        sSql = "UPDATE tblSettingExclude " & _
         "SET sExclude = '" & Replace(SettingOption_Path_Interface_cmbSettingOption1_Get(), "'", "''") & "' " & _
         "WHERE " & _
         "iExcludeId = " & dgSettingOption.CurrentRow.Cells(0).Value

        ' Cells(0) is the hidden iExcludeId column, so the edited row is the one selected in the
        ' grid. With no current row, CurrentRow is Nothing and reading it throws.
        Db_Data_Execute("Update", sSql)
    End Sub

    'Delete
    Sub SettingOption_Exclude_Process_Delete()

        ' DELETE * is the Access/Jet form accepted through OleDb. Only the row whose id matches
        ' the current grid row is removed.
        sSql = "DELETE * FROM tblSettingExclude WHERE iExcludeId = " & dgSettingOption.CurrentRow.Cells(0).Value

        Db_Data_Execute("Delete", sSql)
    End Sub

    ''' <summary>
    ''' Copies the selected grid row into the input box for editing. Clearing first keeps a null
    ''' sExclude from leaving the previous row's text in the box.
    ''' </summary>
    Sub SettingOption_Exclude_Process_FillFromGrid()

        'Clear
        SettingOption_Exclude_Process_Clear()

        'Fill Path
        If IsDBNull(dgSettingOption.CurrentRow.Cells("sExclude").Value) = False Then
            SettingOption_Path_Interface_cmbSettingOption1_Fill(dgSettingOption.CurrentRow.Cells("sExclude").Value)
        End If

    End Sub

    'Fill Array
    Sub SettingOption_Exclude_Process_FillArray()

        'Clear Exclude
        Array_Clear(asExclude)

        ' When the list is off, asExclude stays empty after the clear above, so nothing is
        ' excluded.
        If bOnSettingOption = True Then

            sSql = "SELECT * FROM tblSettingExclude"
            Db_Data_Execute("Select", sSql)

            ' Each row's sExclude value is appended in the order the query returns them.
            For Item = 0 To mDb.dtQuery.Rows.Count - 1
                Array_Add(asExclude, mDb.dtQuery.Rows(Item).Item("sExclude"))
            Next

        End If

    End Sub

    Sub SettingOption_Exclude_Process_Clear()
        SettingOption_Path_Interface_cmbSettingOption1_Fill("")
    End Sub

    ''' <summary>
    ''' Exclude and Report loading both run through cmCategory and daCategory, so this connection
    ''' must be assigned before either Data_Open executes the command.
    ''' </summary>
    Sub SettingOption_Exclude_Data_Init()
        cmCategory.Connection = mDb.cnDb
    End Sub

    Function SettingList_Exclude_Helper_IsValid() As Boolean


        Dim bIsValid As Boolean = True


        ' Only emptiness is checked; any non-empty text, even spaces, passes.
        If SettingOption_Path_Interface_cmbSettingOption1_Get.Length = 0 Then
            bIsValid = False
            MsgBox("Please Enter A Url")
        End If

        'Return
        Return bIsValid
    End Function

    'Data
    Sub SettingOption_Exclude_Data_Open()

        'Clear Old Data
        SettingOption_Exclude_Data_Clear()

        ' Fill adds rows to dtExclude, so Data_Clear runs first to keep rows from an earlier load
        ' out of the table.
        sSql = "SELECT * FROM tblSettingExclude  "


        'Set Command
        cmCategory.CommandText = sSql

        'Load DA
        daCategory.SelectCommand = cmCategory

        daCategory.SelectCommand.ExecuteNonQuery()


        'Fill Table With Data
        daCategory.Fill(dtExclude)

    End Sub

    Sub SettingOption_Exclude_Data_Clear()
        dtExclude.Clear()
    End Sub

#End Region

#Region "SettingOption Report Code"

    Sub SettingOption_Report_Process_Init()

    End Sub

    ''' <summary>
    ''' Same flow as the exclude version, but over five inputs and tblSettingReport. The refill
    ''' afterwards reads no on/off flag and builds no array.
    ''' </summary>
    Sub SettingList_Report_Process_Expand()

        'On SettingList
        If SettingList_Report_Helper_IsValid() = False Then Exit Sub

        'Add,Update,Delete
        If SettingList_Interface_cmbSettingOption_Get() = "Add" Then
            SettingOption_Report_Process_Add()
        ElseIf SettingList_Interface_cmbSettingOption_Get() = "Update" Then
            SettingOption_Report_Process_Update()
        ElseIf SettingList_Interface_cmbSettingOption_Get() = "Delete" Then
            SettingOption_Report_Process_Delete()
        ElseIf SettingList_Interface_cmbSettingOption_Get() = "Clear" Then
            SettingOption_Report_Process_Clear()
        End If

        'Fill Value Again After Save
        SettingList_Report_Process_Fill()

    End Sub

    'Setup
    Sub SettingList_Report_Process_SetUp()

        'Set DataGrid Columns
        dgSettingOption.DataSource = dtReport

        'Fill Value From Db To DataGrid
        SettingList_Report_Process_Fill()

        'Make Control's Visible
        lblSettingOption1.Visible = True
        cmbSettingOption1.Visible = True
        ' Each of the five label and combo pairs maps to one tblSettingReport column, in the order
        ' used by the insert and update statements.
        lblSettingOption1.Text = "Name:"

        lblSettingOption2.Visible = True
        cmbSettingOption2.Visible = True
        lblSettingOption2.Text = "Keyword Column:"

        lblSettingOption3.Visible = True
        cmbSettingOption3.Visible = True
        lblSettingOption3.Text = "Volume Column:"

        lblSettingOption4.Visible = True
        cmbSettingOption4.Visible = True
        lblSettingOption4.Text = "Bid Column:"

        lblSettingOption5.Visible = True
        cmbSettingOption5.Visible = True
        ' Start Row is the fifth value and the last one written to iStartRow.
        lblSettingOption5.Text = "Start Row:"

        'Hide Column
        dgSettingOption.Columns("iReportId").Visible = False

        'Set Column Width
        dgSettingOption.Columns("sName").Width = 120
        ' The four numeric columns get narrow widths; the name column gets the widest.
        dgSettingOption.Columns("iKeywordColumn").Width = 50
        dgSettingOption.Columns("iVolumeColumn").Width = 50
        dgSettingOption.Columns("iBidColumn").Width = 50
        dgSettingOption.Columns("iStartRow").Width = 70

        'Set Column Name
        dgSettingOption.Columns("sName").HeaderText = "Name"
        dgSettingOption.Columns("iKeywordColumn").HeaderText = "Keyword"
        dgSettingOption.Columns("iVolumeColumn").HeaderText = "Volume"
        dgSettingOption.Columns("iBidColumn").HeaderText = "Bid"
        dgSettingOption.Columns("iStartRow").HeaderText = "Start Row"


        cmbSettingOption1.Items.Clear()
        ' Each combo, including the Name one, is offered the 21 choices 0 through 20. Items.Clear
        ' runs first so a repeated setup does not stack duplicates.
        For iCurrent As Integer = 0 To 20
            SettingOption_Path_Interface_cmbSettingOption1_Add(iCurrent.ToString())
        Next

        cmbSettingOption2.Items.Clear()
        For iCurrent As Integer = 0 To 20
            SettingOption_Path_Interface_cmbSettingOption2_Add(iCurrent.ToString())
        Next

        cmbSettingOption3.Items.Clear()
        For iCurrent As Integer = 0 To 20
            SettingOption_Path_Interface_cmbSettingOption3_Add(iCurrent.ToString())
        Next

        cmbSettingOption4.Items.Clear()
        For iCurrent As Integer = 0 To 20
            SettingOption_Path_Interface_cmbSettingOption4_Add(iCurrent.ToString())
        Next

        cmbSettingOption5.Items.Clear()
        For iCurrent As Integer = 0 To 20
            SettingOption_Path_Interface_cmbSettingOption5_Add(iCurrent.ToString())
        Next

    End Sub

    ''' <summary>
    ''' Reloads dtReport only, then refreshes the grid and count. Unlike the exclude fill, there is
    ''' no flag or array to maintain.
    ''' </summary>
    Sub SettingList_Report_Process_Fill()

        'Open SettingOption
        SettingOption_Report_Data_Open()

        SettingOption_Interface_dgSettingOption_Fill()

        SettingOption_RecordCount_lblRecordCountSettingOption_Fill()

    End Sub

    'Add 
    Sub SettingOption_Report_Process_Add()

        'Add 
        Dim sSql As String = "INSERT INTO tblSettingReport(sName,iKeywordColumn,iVolumeColumn,iBidColumn,iStartRow) VALUES(" & _
                             "'" & Replace(SettingOption_Path_Interface_cmbSettingOption1_Get(), "'", "''") & "'," & _
                             SettingOption_Path_Interface_cmbSettingOption2_Get() & "," & _
                             SettingOption_Path_Interface_cmbSettingOption3_Get() & "," & _
                             SettingOption_Path_Interface_cmbSettingOption4_Get() & "," & _
                             SettingOption_Path_Interface_cmbSettingOption5_Get() & ")"


        ' Only the name is quoted and escaped; the four numbers go in bare. This relies on
        ' SettingList_Report_Helper_IsValid having passed the numeric check first.
        Db_Data_Execute("Insert", sSql)
    End Sub

    'Update
    Sub SettingOption_Report_Process_Update()

        'Update
        sSql = "UPDATE tblSettingReport " & _
         "SET sName = '" & Replace(SettingOption_Path_Interface_cmbSettingOption1_Get(), "'", "''") & "' , " & _
         "iKeywordColumn = " & SettingOption_Path_Interface_cmbSettingOption2_Get() & " , " & _
         "iVolumeColumn = " & SettingOption_Path_Interface_cmbSettingOption3_Get() & " , " & _
         "iBidColumn = " & SettingOption_Path_Interface_cmbSettingOption4_Get() & " , " & _
         "iStartRow = " & SettingOption_Path_Interface_cmbSettingOption5_Get() & " WHERE " & _
         "iReportId = " & dgSettingOption.CurrentRow.Cells(0).Value

        ' All five columns of the current grid row are overwritten from the boxes. The row is
        ' picked by Cells(0), the hidden iReportId.
        Db_Data_Execute("Update", sSql)
    End Sub

    'Delete
    Sub SettingOption_Report_Process_Delete()

        ' Removes only the report row selected in the grid; a missing current row throws as in the
        ' other grid operations.
        sSql = "DELETE * FROM tblSettingReport WHERE iReportId = " & dgSettingOption.CurrentRow.Cells(0).Value

        Db_Data_Execute("Delete", sSql)
    End Sub

    ''' <summary>
    ''' Copies the selected report row into the five boxes so it can be edited and then sent back
    ''' through Update.
    ''' </summary>
    Sub SettingOption_Report_Process_FillFromGrid()

        'Clear 
        SettingOption_Report_Process_Clear()

        'Fill Path
        If IsDBNull(dgSettingOption.CurrentRow.Cells("sName").Value) = False Then
            SettingOption_Path_Interface_cmbSettingOption1_Fill(dgSettingOption.CurrentRow.Cells("sName").Value)
        End If

        ' Each cell is copied only when it is non-null, so a null leaves its box empty after the
        ' clear above.
        If IsDBNull(dgSettingOption.CurrentRow.Cells("iKeywordColumn").Value) = False Then
            SettingOption_Path_Interface_cmbSettingOption2_Fill(dgSettingOption.CurrentRow.Cells("iKeywordColumn").Value)
        End If

        If IsDBNull(dgSettingOption.CurrentRow.Cells("iVolumeColumn").Value) = False Then
            SettingOption_Path_Interface_cmbSettingOption3_Fill(dgSettingOption.CurrentRow.Cells("iVolumeColumn").Value)
        End If

        If IsDBNull(dgSettingOption.CurrentRow.Cells("iBidColumn").Value) = False Then
            SettingOption_Path_Interface_cmbSettingOption4_Fill(dgSettingOption.CurrentRow.Cells("iBidColumn").Value)
        End If

        If IsDBNull(dgSettingOption.CurrentRow.Cells("iStartRow").Value) = False Then
            SettingOption_Path_Interface_cmbSettingOption5_Fill(dgSettingOption.CurrentRow.Cells("iStartRow").Value)
        End If

    End Sub

    ''' <summary>
    ''' Empties all five boxes so no value from a previous row remains.
    ''' </summary>
    Sub SettingOption_Report_Process_Clear()
        SettingOption_Path_Interface_cmbSettingOption1_Fill("")
        SettingOption_Path_Interface_cmbSettingOption2_Fill("")
        SettingOption_Path_Interface_cmbSettingOption3_Fill("")
        SettingOption_Path_Interface_cmbSettingOption4_Fill("")
        SettingOption_Path_Interface_cmbSettingOption5_Fill("")
    End Sub

    ''' <summary>
    ''' Fails if any of the five boxes is empty, or if any of boxes 2 to 5 is not numeric. Because
    ''' Or is used, every getter runs even after one fails.
    ''' </summary>
    Function SettingList_Report_Helper_IsValid() As Boolean

        Dim bIsValid As Boolean = True

        'Check Empty
        If SettingOption_Path_Interface_cmbSettingOption1_Get.Length = 0 Or
           SettingOption_Path_Interface_cmbSettingOption2_Get.Length = 0 Or
           SettingOption_Path_Interface_cmbSettingOption3_Get.Length = 0 Or
           SettingOption_Path_Interface_cmbSettingOption4_Get.Length = 0 Or
           SettingOption_Path_Interface_cmbSettingOption5_Get.Length = 0 _
        Then
            ' The box being checked holds a report name, not a URL, but it shares the exclude
            ' list's message.
            bIsValid = False
            MsgBox("Please Enter A Url")
            ' Exit Function returns the function's default, False, so the result matches bIsValid
            ' even though the Return below is skipped.
            Exit Function
        End If

        'Check Are They Numeric
        If Not IsNumeric(SettingOption_Path_Interface_cmbSettingOption2_Get) Or
           Not IsNumeric(SettingOption_Path_Interface_cmbSettingOption3_Get) Or
           Not IsNumeric(SettingOption_Path_Interface_cmbSettingOption4_Get) Or
           Not IsNumeric(SettingOption_Path_Interface_cmbSettingOption5_Get) _
        Then
            ' IsNumeric also accepts values such as 1.5, which then go into the statement as
            ' written.
            bIsValid = False
            MsgBox("Please Enter A Number In The Column Fields")
            Exit Function
        End If

        'Return
        Return bIsValid
    End Function

    'Data
    Sub SettingOption_Report_Data_Init()
        ' Assigns the same command object used by the exclude list; either Init is enough for both
        ' Data_Open methods.
        cmCategory.Connection = mDb.cnDb
    End Sub

    'Data
    Sub SettingOption_Report_Data_Open()

        'Clear Old Data
        SettingOption_Report_Data_Clear()

        ' Fill adds to dtReport, so it was cleared above to stop each refill from keeping the
        ' earlier rows.
        sSql = "SELECT * FROM tblSettingReport  "

        'Set Command
        cmCategory.CommandText = sSql

        'Load DA
        daCategory.SelectCommand = cmCategory

        daCategory.SelectCommand.ExecuteNonQuery()

        'Fill Table With Data
        daCategory.Fill(dtReport)

    End Sub

    Sub SettingOption_Report_Data_Clear()
        dtReport.Clear()
    End Sub

#End Region

    '________________________________________________________________________________
#Region "Mode"

    ''' <summary>
    ''' Warns and returns False once tblCountry already holds 5 or more rows: with 5 stored, a sixth
    ''' is refused; with 4, it passes. The account type is not checked here, so callers decide when
    ''' the limit applies.
    ''' </summary>
    Public Function Mode_Helper_IsCountryValid() As Boolean

        Dim bIsValid As Boolean = True

        sSql = "SELECT Count(iCountryId) AS CountryCount FROM tblCountry "

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            ' The count comes back as an Object and is compared late-bound with the integer limit.
            If mDb.dtQuery.Rows(0).Item("CountryCount") >= 5 Then
                bIsValid = False
                MsgBox("The Maximum Country In Trial Mode Has Been Exceeded, Please Purchase The Complete Version")
            End If
        End If

        Return bIsValid

    End Function

    Public Function Mode_Helper_IsCategoryValid() As Boolean

        Dim bIsValid As Boolean = True

        ' Counts only categories of the current country, iCurCountryId, so each country has its
        ' own limit of 5.
        sSql = "SELECT Count(iCategoryId) AS CategoryCount FROM tblCategory WHERE iCountryId = " & iCurCountryId

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            If mDb.dtQuery.Rows(0).Item("CategoryCount") >= 5 Then
                bIsValid = False
                MsgBox("The Maximum Category In Trial Mode Has Been Exceeded, Please Purchase The Complete Version")
            End If
        End If

        Return bIsValid

    End Function

    Public Function Mode_Helper_IsKeywordValid() As Boolean

        Dim bIsValid As Boolean = True

        sSql = "SELECT Count(iKeywordId) AS KeywordCount FROM tblKeyword "

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            ' Uses > rather than >=, so up to 20 keywords pass and the check fails only at 21 or
            ' more. The count covers the whole table, not one category.
            If mDb.dtQuery.Rows(0).Item("KeywordCount") > 20 Then
                bIsValid = False
                MsgBox("The Maximum Keyword In Trial Mode Has Been Exceeded, Please Purchase The Complete Version")
            End If
        End If

        Return bIsValid

    End Function

#End Region

    'Links
#Region "Links"

    Sub Links_Process_Init()

        ' Links are switched on only when the account type text is exactly "Trial-Off".
        If sAccountType = "Trial-Off" Then Links_Process_On()

    End Sub

    Sub Links_Process_On()

        lnklblTutorial.Visible = True
        lnklblAsk.Visible = True

        ' Reached from Init only with "Trial-Off", which differs from "Trial", so on that path the
        ' upgrade link keeps its current visibility.
        If sAccountType = "Trial" Then
            lnkUpgradeAccount.Visible = True
        End If

    End Sub

    Private Sub lnklblAsk_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblAsk.LinkClicked

        ' Passing a web address to Process.Start opens it in the default browser.
        System.Diagnostics.Process.Start("http://vendor.example/Redir/Keyword-Manager-Ask_Question")

    End Sub

    Private Sub lnkUpgradeAccount_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUpgradeAccount.LinkClicked

        ' The current user name is appended to the query string exactly as stored.
        System.Diagnostics.Process.Start("http://vendor.example/Redir/Keyword-Manager-Register_New_Account/?UserName=" & sUserName)

    End Sub

    Private Sub lnklblTutorial_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblTutorial.LinkClicked

        System.Diagnostics.Process.Start("http://vendor.example/Redir/Keyword-Manager-How_To_Use")

    End Sub

#End Region

    'Ad
#Region "Ad"

    Sub Ad_Process_Init()

        Ad_Process_Do()

    End Sub

    Sub Ad_Process_Do()

        Dim sPostData As String = "app=Keyword-Manager"

        ' Posts the app name and treats the response text as the page address, which the ad
        ' browser then navigates to directly.
        Dim sUrl As String = Login_Process_Request("http://www.vendor.example/Parts/Keyword-Manager/Ad/Which.php?", "POST", sPostData)
        wbAd.Navigate(sUrl)

    End Sub

#End Region

#Region "UrlCategory"

    'Help
    Function UrlCategory_Helper_GetUrlCategoryId(ByVal sUrlCategory As String) As Long

        ' Returns the matching id within the current category. When nothing matches, the function
        ' ends without a Return and yields 0, whereas UrlCategory_Helper_GetCategoryUrlId yields
        ' -1.
        Dim sSql As String
        sSql = "SELECT iUrlCategoryId FROM tblContactCategory WHERE sUrlCategory = '" & Replace(sUrlCategory, "'", "''") & "' AND " & _
        "iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            Return CLng(mDb.dtQuery.Rows(0).Item("iUrlCategoryId"))
        End If

    End Function

    'App
    Function UrlCategory_Helper_IsUrlCategoryAvailable(ByVal sUrlCategory As String) As Boolean

        'Declare
        Dim bFind As Boolean = False
        Dim sSql As String

        ' The match is limited to iCurCategoryId, so the same name under another category does not
        ' count as taken.
        sSql = "SELECT sUrlCategory FROM tblContactCategory WHERE sUrlCategory = '" & Replace(sUrlCategory, "'", "''") & "' AND " & _
        "iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            bFind = True
        End If

        Return bFind

    End Function

    'Tool
    Function UrlCategory_Helper_IsUrlCategoryApplied(ByVal lUrlCategoryId As Long) As Boolean

        'Declare
        Dim bFind As Boolean = False
        Dim sSql As String

        ' Searches tblContact rather than tblContactCategory, so True means at least one contact
        ' in the current category uses this id.
        sSql = "SELECT iUrlCategoryId FROM tblContact WHERE iUrlCategoryId = " & lUrlCategoryId & " AND iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            bFind = True
        End If

        Return bFind

    End Function

    'Tool
    Function UrlCategory_Helper_GetCategoryUrlId(ByVal sUrlCategory As String) As Long

        ' -1 marks a name with no matching row in the current category.
        Dim lUrlCategoryId As Long = -1
        Dim sSql As String
        sSql = "SELECT iUrlCategoryId FROM tblContactCategory WHERE sUrlCategory = '" & Replace(sUrlCategory, "'", "''") & "' AND " & _
        "iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            lUrlCategoryId = CLng(mDb.dtQuery.Rows(0).Item("iUrlCategoryId"))
        End If
        Return lUrlCategoryId

    End Function

#End Region

    '___________________________________________________________________________________
#Region "FindContact"

    ''' <summary>
    ''' bFind is a String, so assigning False or True stores their text, and callers receive "False"
    ''' or "True".
    ''' </summary>
    Function FindContact_Helper_IsFound(ByVal sUrl As String) As String

        'Declare
        Dim bFind As String = False

        ' Matches the exact URL text, with quotes doubled, only within the current category.
        Dim sSql As String = "SELECT sUrl FROM tblContact WHERE sUrl = '" & Replace(sUrl, "'", "''") & "' AND iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            bFind = True
        End If


        Return bFind

    End Function

#End Region

    'Setting
#Region "Setting"

    ''' <summary>
    ''' Loads the auto-login checkbox from the database, then runs the title setup.
    ''' </summary>
    Sub Setting_Process_Init()


        'Treatment Fill From database
        Setting_Login_Process_Fill()

        Setting_General_Title_Process_Init()



    End Sub

#End Region


    'FindContact
#Region "FindContact"

    Private Sub abFindContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbSearchResearch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region

    'Form Delivery And Message
#Region "Form Delivery And Message"

    Private Sub btnNew_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnFromResearch_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbValue2FindContact_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region

    Private Sub tabFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#Region "Login"


    'LoginAutomatically
    Private Sub chkLoginAutomatically_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLoginAutomatically.CheckedChanged


        'Call
        Login_SaveLoginAutomatically()

    End Sub

    'Fill
    Sub Setting_Login_Process_Fill()

        'Load From Database

        sSql = "SELECT iValue FROM tblValue WHERE sGroup = 'Login' AND sDesc = 'LoginAutomatically'"

        ' Reads the stored flag for automatic login.
        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            ' A missing row or null value leaves the checkbox unchanged.
            If IsDBNull(mDb.dtQuery.Rows(0).Item("iValue")) = False Then
                'Fill
                Login_Interface_chkLoginAutomatically_Fill(mDb.dtQuery.Rows(0).Item("iValue"))
            End If
        End If

    End Sub

    'Save
    Sub Login_SaveLoginAutomatically()

        ' The Boolean is joined into the statement as its text form, True or False.
        Dim sSql As String = "UPDATE tblValue SET iValue = " & Login_Interface_chkLoginAutomatically_Get() & " WHERE sGroup = 'Login' AND sDesc = 'LoginAutomatically'"

        'Save
        Db_Data_Execute("Update", sSql)
    End Sub

    ''' <summary>
    ''' Setting Checked to a different value raises chkLoginAutomatically_CheckedChanged, which
    ''' saves the value straight back, so loading from the database can also write it once.
    ''' </summary>
    Sub Login_Interface_chkLoginAutomatically_Fill(ByVal bValue As Boolean)
        chkLoginAutomatically.Checked = bValue
    End Sub

    Function Login_Interface_chkLoginAutomatically_Get() As Boolean
        ' CheckState converts to Boolean by its number: Unchecked (0) gives False, while Checked
        ' (1) and Indeterminate (2) both give True.
        Return chkLoginAutomatically.CheckState
    End Function

#End Region

    Private Sub TabPage4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub wbAd_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)

    End Sub

    Private Sub btnCopyKeyword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clipboard.SetText throws when given an empty string, so an empty keyword box raises an
        ' exception here.
        Clipboard.SetText(txtKeyword.Text)
    End Sub

    Private Sub tabMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnGoUrl_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbCommandContactList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblStartSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbIntervalSubmit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnSaveInterval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblTotalSessionSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblLastSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblCurrentUrlSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkOnSubmitAutoImport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblLastAutoImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblLastSessionCompleteTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnGoContact_List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnGoFormInfo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmContactPro_Invalidated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.InvalidateEventArgs)

    End Sub

    Private Sub wbFindTarget_DocumentCompleted1(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)

    End Sub

    Private Sub tabKeyword1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabKeyword1.Click

    End Sub

    Private Sub frmContactPro_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

    End Sub

    Private Sub btnGoOthers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub
End Class
