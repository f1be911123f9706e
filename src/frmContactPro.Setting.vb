' Imports keyword and contact rows marked 'New' from an OleDb source into the tables reached
' through Db_Data_Execute, and runs the form's URL search, base-URL rewrite, window title and
' settings panel. Each import pass fills a DataTable through cnImport and loops over it with a
' class-level index. For each row, an argumentless helper checks whether a matching row already
' exists, and the code then inserts or updates. The helper's lookup stays in the shared dtQuery,
' and the UPDATE takes the matched id from there. The search keeps its hit in class-level ids,
' where -1 means none. Every settings-panel event is routed by the trimmed text of cmbSettingList
' and acts only for "Exclude" or "Report".
Imports System.Data.OleDb


Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Loop counters of the two import loops. They are fields rather than locals because
    ''' FunctionImport_Helper_IsKeywordAvailable and FunctionImport_Helper_IsUrlAvailable take no
    ''' arguments and read the current row of dtImport or dtImport2 through them. Turning either
    ''' loop counter into a local would leave its helper checking a stale row.
    ''' </summary>
    Private lIndexImport As Long, lIndexImport2 As Long
    ''' <summary>
    ''' Result of the last URL search. FunctionSearch_Process_Start sets the list and contact ids to
    ''' -1 before looking up, and FunctionSearch_Interface_lblResult_Fill treats a list id of -1 as
    ''' no result. The category id is set only on a hit and is never reset, so it means something
    ''' only while the list id is not -1.
    ''' </summary>
    Private iContactListIdSearch As Long, iContactIdSearch As Long, iCategoryIdSearch As Long
    ''' <summary>
    ''' Set to True when FunctionSearch_Process_List runs.
    ''' </summary>
    Private bOnSearch As Boolean
    ''' <summary>
    ''' Title text read from tblValue (sGroup 'Setting', sDesc 'Title') by
    ''' Setting_General_Title_Process_Fill. It keeps its earlier value when that row is missing or
    ''' its sValue is null.
    ''' </summary>
    Private sAppName As String

#Region "Function Import"
    '*****************************************************************************
    '*****************************************************************************
    '*****************************************************************************
    '*****************************************************************************
#Region " Function Import_Process "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   FunctionImport_Process_Import()
    '
    '-----------------------------------------------------------------------------
    Sub FunctionImport_Process_Import()

        Dim sSql As String
        ' Alexa rank as text: the stored value, or -1 when null. The same text feeds both the
        ' INSERT parameter and the UPDATE statement of the contact pass.
        Dim sAlexa As String

        ' Highest row index of each import table, Rows.Count - 1. An empty table gives -1, and its
        ' For loop then runs zero times.
        Dim lMaxImport As Long
        Dim lMaxImport2 As Long

        ' These hold dates already turned into text for the #...# literals in the SQL below, not
        ' Date values.
        Dim dGoogle As String
        Dim dYahoo As String
        Dim dBing As String
        Dim dAlexa As String

        ' Connection making sure it is close
        '-----------------------------------
        If cnImport.State = ConnectionState.Open Then
            ' Opening an OleDbConnection that is already open throws, so a connection left open by
            ' an import that failed is closed first. A finished import closes it at the end.
            cnImport.Close()
        End If

        ' Connect 
        cnImport.Open()
        ' Reads go through cmImport on cnImport. Every lookup, insert and update goes through
        ' Db_Data_Execute instead, so cnImport is used only for loading the rows to import.
        cmImport.Connection = cnImport
        '-----------------------------------

        '--------------------------------------------------------------------------------------------------------------------------------------------------------------------
        ' Keyword Import Work
        '----------------------------------------------------------------------------------------------------------------------
        ' First we add the file into the dtImport Table From the db File  (Normally (Dt-day-Day-fn.mdb))
        '----------------------------------------------------------------------------------------------------------------------

        ' Select the Keyword from File
        sSql = "SELECT * FROM tblKeyword WHERE sUsedStatus = 'New'"
        ' Only rows still marked 'New' in the import source are taken; rows with any other status
        ' are left out of this run.
        cmImport.CommandText = sSql

        ' Insert Into dtImport Table
        daImport.SelectCommand = cmImport
        daImport.SelectCommand.ExecuteNonQuery()
        daImport.Fill(dtImport)
        ' The table is emptied after the first Fill. The loop below therefore works only on the
        ' rows loaded by the second Fill, and nothing is left over from an earlier import in the
        ' same session.
        dtImport.Clear()

        ' Fill the data into dtImport table
        sSql = "SELECT * FROM tblKeyword WHERE sUsedStatus = 'New'"
        cmImport.CommandText = sSql

        daImport.SelectCommand = cmImport
        daImport.SelectCommand.ExecuteNonQuery()
        daImport.Fill(dtImport)

        ' // Handle the dtImport Data
        '---------------------------------------------------------------------------------------------------------------------
        lMaxImport = dtImport.Rows.Count - 1

        ' The field lIndexImport is the loop variable, so FunctionImport_Helper_IsKeywordAvailable
        ' sees the row being handled at that moment.
        For lIndexImport = 0 To lMaxImport

            '------------------------------------
            ' // Keyword Checking
            '------------------------------------
            If IsDBNull(dtImport.Rows(lIndexImport)("dLastUpdatedGoogle")) Then
                ' A null date becomes 1/1/2000 so the #...# date literal is never empty, and
                ' 1/1/2000 reads the same whether month or day comes first. Non-null dates are
                ' written month first, as the literal reads them, whatever the machine's culture.
                dGoogle = "1/1/2000"
            Else
                ' The format puts the month before the day and uses the 24-hour H, so no AM/PM
                ' marker appears. A time of 15:05:09 is written as 15:05:09, not 3:05:09 PM, and
                ' InvariantCulture keeps the separators as / and : on any machine.
                dGoogle = CDate(dtImport.Rows(lIndexImport)("dLastUpdatedGoogle")).ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture)
            End If

            ' The Yahoo and Bing dates follow the same rule as the Google date: null becomes
            ' 1/1/2000, and anything else is written month first with a 24-hour time.
            If IsDBNull(dtImport.Rows(lIndexImport)("dLastUpdatedYahoo")) Then
                dYahoo = "1/1/2000"
            Else
                dYahoo = CDate(dtImport.Rows(lIndexImport)("dLastUpdatedYahoo")).ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture)
            End If

            If IsDBNull(dtImport.Rows(lIndexImport)("dLastUpdatedBing")) Then
                dBing = "1/1/2000"
            Else
                dBing = CDate(dtImport.Rows(lIndexImport)("dLastUpdatedBing")).ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture)
            End If

            ' // Checking if Keyword Available or not 
            If FunctionImport_Helper_IsKeywordAvailable() = False Then

                '//*********************
                '// Insert Keyword
                '//*********************
                sSql = "INSERT INTO tblKeyword" & _
                       "(" & _
                            "iCategoryId," & _
                            "iKeywordListId," & _
                            "bSelected," & _
                            "sKeyword," & _
                            "sGoogle," & _
                            "dLastUpdatedGoogle," & _
                            "sYahoo," & _
                            "dLastUpdatedYahoo," & _
                            "sBing," & _
                            "dLastUpdatedBing," & _
                            "sUsedStatus" & _
                        ")" & _
                        " VALUES" & _
                        "(" & _
                            dtImport.Rows(lIndexImport)("iCategoryId") & "," & _
                            dtImport.Rows(lIndexImport)("iKeywordListId") & "," & _
                            dtImport.Rows(lIndexImport)("bSelected") & "," & _
                            "'" & dtImport.Rows(lIndexImport)("sKeyword").ToString.Replace("'", "''") & "'," & _
                            "'" & dtImport.Rows(lIndexImport)("sGoogle").ToString.Replace("'", "''") & "'," & _
                            "#" & dGoogle & "#," & _
                            "'" & dtImport.Rows(lIndexImport)("sYahoo").ToString.Replace("'", "''") & "'," & _
                            "#" & dYahoo & "#," & _
                            "'" & dtImport.Rows(lIndexImport)("sBing").ToString.Replace("'", "''") & "'," & _
                            "#" & dBing & "#," & _
                            "'New'" & _
                        ")"
                ' A new row is keyed by iCategoryId, iKeywordListId and sKeyword, the three values
                ' the helper matches on. iKeywordId is not written, so the source's id is never
                ' copied. Text columns have single quotes doubled, so a keyword such as don't
                ' stays one SQL literal. Numeric ids and bSelected are concatenated as they are.
                Call Db_Data_Execute("Insert", sSql)


            Else

                '//*********************
                '// Update Keyword
                '//*********************
                sSql = "UPDATE tblKeyword SET bSelected = " & dtImport.Rows(lIndexImport)("bSelected") & "," & _
                            "sKeyword = '" & dtImport.Rows(lIndexImport)("sKeyword").ToString.Replace("'", "''") & "'," & _
                            "sGoogle = '" & dtImport.Rows(lIndexImport)("sGoogle").ToString.Replace("'", "''") & "'," & _
                            "dLastUpdatedGoogle = #" & dGoogle & "#," & _
                            "sYahoo = '" & dtImport.Rows(lIndexImport)("sYahoo").ToString.Replace("'", "''") & "'," & _
                            "dLastUpdatedYahoo = #" & dYahoo & "#," & _
                            "sBing = '" & dtImport.Rows(lIndexImport)("sBing").ToString.Replace("'", "''") & "'," & _
                            "dLastUpdatedBing = #" & dBing & "#, " & _
                            "sUsedStatus = 'New' " & _
                            "WHERE iCategoryId = " & dtImport.Rows(lIndexImport)("iCategoryId") & " AND " & _
                            "iKeywordListId = " & dtImport.Rows(lIndexImport)("iKeywordListId") & " AND " & _
                            "iKeywordId = " & dtQuery.Rows(0)("iKeywordId")

                ' The row updated is the one FunctionImport_Helper_IsKeywordAvailable found (its id is
                ' still in dtQuery). The existing row is set back to 'New' as well, so an updated
                ' keyword is picked up by later sUsedStatus = 'New' selects just like an inserted one.
                Call Db_Data_Execute("Update", sSql)

            End If

        Next lIndexImport

        '--------------------------------------------------------------------------------------------------------------------------------------------------------------------
        ' Contact Import Work
        '----------------------------------------------------------------------------------------------------------------------
        ' First we add the file into the dtImport Table From the db File  (Normally (Dt-day-Day-fn.mdb))
        '----------------------------------------------------------------------------------------------------------------------

        ' Select the Contact from File
        sSql = "SELECT * FROM tblContact WHERE sUsedStatus = 'New'"

        ' Insert Into dtImport Table
        cmImport2.Connection = cnImport
        ' cmImport2, daImport2 and dtImport2 serve the contact pass the way cmImport, daImport and
        ' dtImport serve the keyword pass, on the connection that is still open.
        cmImport2.CommandText = sSql
        daImport2.SelectCommand = cmImport2
        daImport2.SelectCommand.ExecuteNonQuery()
        ' DataAdapter.Fill adds to or merges with the rows already in a table. Clearing first
        ' leaves only this run's contacts in dtImport2.
        dtImport2.Clear()
        daImport2.Fill(dtImport2)

        ' // Handle the dtImport Data
        lMaxImport2 = dtImport2.Rows.Count - 1

        ' The loop has the same shape as the keyword loop. lIndexImport2 is a field, so
        ' FunctionImport_Helper_IsUrlAvailable reads the contact row being handled.
        For lIndexImport2 = 0 To lMaxImport2

            '------------------------------------
            ' // Contact Checking
            '------------------------------------

            If IsDBNull(dtImport2.Rows(lIndexImport2)("iAlexa")) Then
                ' A null iAlexa becomes -1. CLng turns this text into the INSERT parameter, and
                ' the UPDATE concatenates it. A non-null stored value must therefore be text that
                ' CLng can convert to a Long, or the INSERT path throws.
                sAlexa = "-1"
            Else
                sAlexa = dtImport2.Rows(lIndexImport2)("iAlexa").ToString
            End If

            If IsDBNull(dtImport2.Rows(lIndexImport2)("dAlexaUpdated")) Then
                ' A null Alexa date gets the same 1/1/2000 fallback as the keyword dates. This
                ' text is used only by the UPDATE branch; the INSERT binds the date as a
                ' parameter.
                dAlexa = "1/1/2000"
            Else
                dAlexa = CDate(dtImport2.Rows(lIndexImport2)("dAlexaUpdated")).ToString("M/d/yyyy H:mm:ss", Globalization.CultureInfo.InvariantCulture)
            End If

            ' A contact counts as present when the trimmed sUrl matches within the same list and
            ' category, and the UPDATE below picks that matched row by its iContactId. The Trim in
            ' the helper, the INSERT and the UPDATE must stay alike, or a URL with stray spaces is
            ' not matched and gets inserted again.
            If FunctionImport_Helper_IsUrlAvailable() = False Then

                '//*********************
                '// Insert Contact
                '//*********************
                sSql = "INSERT INTO tblContact" & _
                    "(" & _
                         "iCategoryId," & _
                         "iContactListId," & _
                         "sUrl," & _
                         "sType," & _
                         "sGender," & _
                         "sSearchEngine," & _
                         "sNote," & _
                         "iAlexa," & _
                         "dAlexaUpdated," & _
                         "sUsedStatus" & _
                     ")" & _
                     " VALUES" & _
                     "(" & _
                         dtImport2.Rows(lIndexImport2)("iCategoryId") & "," & _
                         dtImport2.Rows(lIndexImport2)("iContactListId") & "," & _
                         "'" & dtImport2.Rows(lIndexImport2)("sUrl").ToString.Trim.Replace("'", "''") & "','" & _
                         dtImport2.Rows(lIndexImport2)("sType").ToString.Trim.Replace("'", "''") & "','" & _
                         dtImport2.Rows(lIndexImport2)("sGender").ToString.Trim.Replace("'", "''") & "','" & _
                         dtImport2.Rows(lIndexImport2)("sSearchEngine").ToString.Replace("'", "''") & "','" & _
                         dtImport2.Rows(lIndexImport2)("sNote").ToString.Replace("'", "''") & "'," & _
                         "?,?,'" & _
                         "New" & _
                     "')"
                ' The INSERT text has two ? placeholders, for iAlexa and dAlexaUpdated. OleDb
                ' binds ? by position, not by name, so the values must be added in exactly this
                ' order. Clearing the parameters before and after keeps parameters from other
                ' statements on cmCategory out of this one.
                cmCategory.Parameters.Clear()
                cmCategory.Parameters.AddWithValue("?", CLng(sAlexa))
                ' A null date becomes the Date 1/1/2000, matching the text fallback used by the
                ' UPDATE branch. A non-null value is passed as the stored object rather than as
                ' formatted text, so no culture formatting applies here.
                cmCategory.Parameters.AddWithValue("?", If(IsDBNull(dtImport2.Rows(lIndexImport2)("dAlexaUpdated")), #1/1/2000#, dtImport2.Rows(lIndexImport2)("dAlexaUpdated")))
                Call Db_Data_Execute("Insert", sSql)
                cmCategory.Parameters.Clear()

            Else

                '//*********************
                '// Update Contact
                '//*********************
                sSql = "UPDATE tblContact SET " & _
                           "sUrl = '" & dtImport2.Rows(lIndexImport2)("sUrl").ToString.Trim.Replace("'", "''") & "'," & _
                           "sType = '" & dtImport2.Rows(lIndexImport2)("sType").ToString.Trim.Replace("'", "''") & "'," & _
                           "sGender = '" & dtImport2.Rows(lIndexImport2)("sGender").ToString.Trim.Replace("'", "''") & "'," & _
                           "iAlexa = " & sAlexa & "," & _
                           "dAlexaUpdated = #" & dAlexa & "#," & _
                           "sSearchEngine = '" & dtImport2.Rows(lIndexImport2)("sSearchEngine").ToString.Replace("'", "''") & "'," & _
                           "sNote = '" & dtImport2.Rows(lIndexImport2)("sNote").ToString.Replace("'", "''") & "', " & _
                           "sUsedStatus = 'New' " & _
                           "WHERE iCategoryId = " & dtImport2.Rows(lIndexImport2)("iCategoryId") & " AND " & _
                           "iContactListId = " & dtImport2.Rows(lIndexImport2)("iContactListId") & " AND " & _
                           "iContactId = " & dtQuery.Rows(0)("iContactId")
                ' The WHERE clause above takes iContactId from dtQuery, as filled by the helper's
                ' lookup. A Select added between the helper call and building that statement would
                ' replace dtQuery and point the update at another row.
                Call Db_Data_Execute("Update", sSql)

            End If

        Next lIndexImport2
        cnImport.Close()

    End Sub
#End Region
#Region " Function Import_Helper "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   FunctionImport_Helper_IsKeywordAvailable()
    '
    '-----------------------------------------------------------------------------
    Function FunctionImport_Helper_IsKeywordAvailable() As Boolean

        ' Starts False and becomes True when the lookup returns at least one row. Several matches
        ' still count as one hit, and the caller updates the first.
        Dim bIsAvailable As Boolean = False
        Dim sSql As String

        ' The match is exact on sKeyword (quotes doubled), within the same list and category, with
        ' the values taken from dtImport row lIndexImport. Unlike the URL check there is no Trim,
        ' so 'seo' and 'seo ' count as two keywords.
        sSql = "SELECT iKeywordId FROM tblKeyword " & _
                        "WHERE sKeyword = '" & dtImport.Rows(lIndexImport)("sKeyword").ToString.Replace("'", "''") & "' AND " & _
                        "iKeywordListId = " & dtImport.Rows(lIndexImport)("iKeywordListId") & " AND " & _
                        "iCategoryId = " & dtImport.Rows(lIndexImport)("iCategoryId")
        ' The match is left in dtQuery, and FunctionImport_Process_Import reads iKeywordId from it
        ' for the UPDATE. This must stay the last Select before that statement is built.
        Call Db_Data_Execute("Select", sSql)

        ' Any row count above zero means present; the caller then uses Rows(0) as the row to
        ' update.
        If dtQuery.Rows.Count > 0 Then
            bIsAvailable = True
        End If

        Return bIsAvailable
    End Function
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   FunctionImport_Helper_IsUrlAvailable()
    '
    '-----------------------------------------------------------------------------
    Function FunctionImport_Helper_IsUrlAvailable() As Boolean

        Dim bIsAvailable As Boolean = False
        Dim sSql As String

        ' The contact check requires the trimmed sUrl to match exactly within the row's
        ' iContactListId and iCategoryId. The import therefore treats the same URL in another list
        ' or category as a different contact and inserts it.
        sSql = "SELECT iContactId FROM tblContact " & _
                       "WHERE sUrl = '" & dtImport2.Rows(lIndexImport2)("sUrl").ToString.Trim.Replace("'", "''") & "' AND " & _
                       "iContactListId = " & dtImport2.Rows(lIndexImport2)("iContactListId") & " AND " & _
                       "iCategoryId = " & dtImport2.Rows(lIndexImport2)("iCategoryId")
        Call Db_Data_Execute("Select", sSql)

        If dtQuery.Rows.Count > 0 Then
            bIsAvailable = True
        End If

        Return bIsAvailable
    End Function
#End Region
#End Region
#Region "Function Old"
    '*****************************************************************************
    '*****************************************************************************
    '*****************************************************************************
    '*****************************************************************************
#Region " Function Old_Process "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   btnOld_Click(sender As System.Object, e As System.EventArgs)
    '
    '-----------------------------------------------------------------------------
    Private Sub btnOld_Click(sender As System.Object, e As System.EventArgs)
        FunctionOld_Process_MakeOld()
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Sub FunctionOld_Process_MakeOld()

        Dim sSql As String

        ' Make a old Keywords
        sSql = "UPDATE tblKeyword SET sUsedStatus = ''"
        ' Blanks sUsedStatus on every keyword row, with no WHERE clause. The import writes 'New'
        ' on each row it inserts or updates, so after this runs, only rows touched by a later
        ' import carry 'New' again.
        Call Db_Data_Execute("Update", sSql)

        ' Make a old Contacts
        sSql = "UPDATE tblContact SET sUsedStatus = ''"
        ' Contacts are cleared the same way in a separate statement. A failure here leaves
        ' keywords already cleared and contacts not.
        Call Db_Data_Execute("Update", sSql)

    End Sub
#End Region
#End Region
#Region "Function Search"
    '*****************************************************************************
    '*****************************************************************************
    '*****************************************************************************
    '*****************************************************************************
#Region " Function Search_Process "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub _FunctionSearch_()
    End Sub
#End Region
#Region " Function Search_Event "

    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs)
        FunctionSearch_Process_Start()
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Private Sub btnList_Click(sender As System.Object, e As System.EventArgs)
        FunctionSearch_Process_List()
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Private Sub btnMoveSearch_Click(sender As System.Object, e As System.EventArgs)
        Call Contact_List_Process_Fill()
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Private Sub btnBase_Click(sender As System.Object, e As System.EventArgs)

        ' URLs are rewritten in the database first and the contact list is refilled afterwards, so
        ' the grid shows the new values. Calling these in the other order would show the old URLs.
        FunctionSearch_Process_Base()
        Call Contact_List_Process_Fill()

    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Sub FunctionSearch_Process_Base()
        Dim sSql As String
        Dim lMaxSize As Integer
        Dim lIndex As Integer

        ' Rows.Count - 2 leaves out the grid's last row, which in a DataGridView that allows
        ' adding rows is the empty entry row. With 5 rows the loop covers indexes 0 to 3; with a
        ' single row the bound is -1 and nothing is updated.
        lMaxSize = dgContact.Rows.Count - 2

        For lIndex = 0 To lMaxSize

            ' Each listed contact's URL is replaced by whatever Helper.Helper_Url_GetBaseUrl
            ' returns for it, with quotes doubled. The row is found by iContactId alone, so list
            ' and category play no part here.
            sSql = "UPDATE tblContact SET sUrl = '" & Replace(Helper.Helper_Url_GetBaseUrl(dgContact.Rows(lIndex).Cells("sUrl").Value), "'", "''") & "' WHERE " & _
                         "iContactId = " & dgContact.Rows(lIndex).Cells("iContactId").Value
            Db_Data_Execute("Update", sSql)

        Next lIndex

    End Sub

#End Region
#Region " Function Search_Process "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub FunctionSearch_Process_Start()

        Dim sSql As String

        ' Both ids are set to -1 before the lookup. A URL that is not found then leaves the
        ' no-result marker in place rather than the previous hit.
        iContactListIdSearch = -1
        iContactIdSearch = -1
        ' The first call runs with the ids at -1, which takes the no-result path. The second call,
        ' at the end, runs with the lookup's outcome.
        Call FunctionSearch_Interface_lblResult_Fill()
        sSql = "SELECT iContactId,iCategoryId,iContactListId FROM tblContact " & _
               "WHERE sUrl = '" & FunctionSearch_Interface_cmbSearchResearch_Get().Replace("'", "''") & "'"
        Db_Data_Execute("Select", sSql)

        If dtQuery.Rows.Count > 0 Then

            ' When several contacts share the URL, the first row dtQuery returns wins. With no
            ' ORDER BY, which row that is isn't fixed.
            iCategoryIdSearch = dtQuery.Rows(0)("iCategoryId")
            iContactListIdSearch = dtQuery.Rows(0)("iContactListId")
            iContactIdSearch = dtQuery.Rows(0)("iContactId")

        Else
            MsgBox("Url Not Found")
        End If
        Call FunctionSearch_Interface_lblResult_Fill()
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub FunctionSearch_Process_List()
        ' Only raises the flag; no query runs here.
        bOnSearch = True
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub FunctionSearch_Process_Init()

        ' Seeds the search combo with three domain suffixes as ready choices. Items.Add doesn't
        ' check for duplicates, so calling this twice lists each suffix twice.
        FunctionSearch_Interface_cmbSearchResearch_Add(".ca")
        FunctionSearch_Interface_cmbSearchResearch_Add(".com.au")
        FunctionSearch_Interface_cmbSearchResearch_Add(".co.uk")

    End Sub

#End Region
#Region " Function Search_Interface "

#Region "  cmbSearchResearch "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub FunctionSearch_Interface_cmbSearchResearch_Add( ByVal sValue As String )
        cmbValue3FindContact.Items.Add(sValue)
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub FunctionSearch_Interface_cmbSearchResearch_Fill( ByVal sValue As String )
        cmbValue3FindContact.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function FunctionSearch_Interface_cmbSearchResearch_Get() As String
        ' The text is trimmed, so the search SQL never carries leading or trailing spaces typed
        ' into the combo.
        Return cmbValue3FindContact.Text.Trim
    End Function
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub FunctionSearch_Interface_cmbSearchResearch_Clear()
        cmbValue3FindContact.Items.Clear()
    End Sub

#End Region
#Region " lblResult "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub FunctionSearch_Interface_lblResult_Fill()

        Dim sResult As String
        Dim sSql As String
        ' A list id of -1 is the no-result marker. Otherwise the text is built as category name,
        ' then " , ", then list name, so category A with list B gives "A , B". sResult starts as
        ' Nothing, and Nothing & a string gives that string.
        If iContactListIdSearch = -1 Then
            sResult = "No Result"
        Else

            ' Each of the two Selects replaces dtQuery, so each result is read right after its own
            ' query.
            sSql = "SELECT sCategory FROM tblCategory WHERE iCategoryId = " & iCategoryIdSearch
            Call Db_Data_Execute("Select", sSql)
            ' A category id with no tblCategory row adds nothing; the list name is still appended
            ' after the separator, giving " , B".
            If dtQuery.Rows.Count > 0 Then
                sResult = sResult & dtQuery.Rows(0)("sCategory")
            End If

            sSql = "SELECT sContactListName FROM tblContactList WHERE iContactListId = " & iContactListIdSearch
            Call Db_Data_Execute("Select", sSql)
            If dtQuery.Rows.Count > 0 Then
                sResult = sResult & " , " & dtQuery.Rows(0)("sContactListName")
            End If

        End If

    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function FunctionSearch_Interface_lblResult_Get() As String

    End Function

#End Region

#End Region

#End Region
#Region "Setting General Title"

#Region " Setting_General_Title_Process_Event "

    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Private Sub btnTitle_Click(sender As System.Object, e As System.EventArgs) Handles btnTitle.Click
        ' Saves first, then rebuilds the caption. The caption is built from txtTitle, not read
        ' back from tblValue, so it changes even when the UPDATE matches no row.
        Setting_General_Title_Process_Save()
        Setting_General_Title_Process_Update()
    End Sub

#End Region
#Region " Setting_General_Title_Process "
    '-----------------------------------------------------------------------------
    ' Name: Setting_General_Title_Process_Init[]
    ' Desc:
    '
    ' Ex:
    '   Setting_General_Title_Process_Init()
    '
    '-----------------------------------------------------------------------------
    Sub Setting_General_Title_Process_Init()
        ' Loads the stored title into txtTitle before building the caption, so at start-up the
        ' caption uses the saved title rather than whatever the box held.
        Call Setting_General_Title_Process_Fill()
        Call Setting_General_Title_Process_Update()
    End Sub
    '-----------------------------------------------------------------------------
    ' Name: Setting_General_Title_Process_Fill[]
    ' Desc:
    '
    ' Ex:
    '   Setting_General_Title_Process_Fill()
    '
    '-----------------------------------------------------------------------------
    Sub Setting_General_Title_Process_Fill()

        ' // Fill the sAppName
        sSql = "SELECT sValue FROM tblValue WHERE " & _
                        " sGroup = 'Setting' AND sDesc = 'Title'"

        Call Db_Data_Execute("Select", sSql)

        ' With no Setting/Title row, or a null sValue, txtTitle and sAppName keep what they
        ' already had.
        If dtQuery.Rows.Count > 0 Then
            If IsDBNull(dtQuery.Rows(0)("sValue")) = False Then
                sAppName = dtQuery.Rows(0)("sValue")
                txtTitle.Text = sAppName
            End If
        End If

    End Sub
    '-----------------------------------------------------------------------------
    ' Name: Setting_General_Title_Process_Save[]
    ' Desc:
    '
    ' Ex:
    '   Setting_General_Title_Process_Save()
    '
    '-----------------------------------------------------------------------------
    Sub Setting_General_Title_Process_Save()

        ' Only an existing tblValue row with sGroup 'Setting' and sDesc 'Title' is updated. If
        ' that row doesn't exist nothing is stored, and the next Fill leaves the box unchanged.
        sSql = "UPDATE tblValue SET sValue = '" & txtTitle.Text.Replace("'", "''") & "' " & _
                              " WHERE " & _
                              " sGroup = 'Setting' AND sDesc = 'Title'"

        Call Db_Data_Execute("Update", sSql)

    End Sub
    '-----------------------------------------------------------------------------
    ' Name: Setting_General_Title_Process_Update[]
    ' Desc:
    '
    ' Ex:
    '   Setting_General_Title_Process_Update()
    '
    '-----------------------------------------------------------------------------
    Sub Setting_General_Title_Process_Update()

        ' The caption is gsAppTitle, two spaces, a bar, two spaces, then the box text. With
        ' gsAppTitle "App" and title "Shop" it reads "App  |  Shop".
        Me.Text = gsAppTitle & "  |  " & txtTitle.Text

    End Sub
#End Region

#End Region
#Region "Setting Option"

#Region " Setting_OptionList_Process_Event "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Private Sub dgSettingOption_Click(sender As System.Object, e As System.EventArgs) Handles dgSettingOption.Click

        ' Exclude
        If SettingList_Interface_cmbSettingList_Get() = "Exclude" Then
            ' The mode comes from the trimmed text of cmbSettingList, compared case-sensitively.
            ' Any text other than "Exclude" or "Report" makes the click do nothing.
            Call SettingOption_Exclude_Process_FillFromGrid()
        ElseIf SettingList_Interface_cmbSettingList_Get() = "Report" Then
            Call SettingOption_Report_Process_FillFromGrid()
        End If

    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Private Sub chkOnSettingList_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkOnSettingList.CheckedChanged

        ' Only Exclude mode reacts to the checkbox. Setting Checked through
        ' SettingList_Interface_chkOnSettingList_Fill raises this event too when the value
        ' changes, so filling the box in Exclude mode also runs
        ' SettingList_Exclude_Process_UpdateOn.
        If SettingList_Interface_cmbSettingList_Get() = "Exclude" Then
            Call SettingList_Exclude_Process_UpdateOn()
        End If

    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Private Sub cmbSettingList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbSettingList.SelectedIndexChanged
        ' Reset first hides option labels and combos 1 to 4 and the checkbox, so controls shown
        ' for the previous mode don't stay visible. The chosen mode's SetUp then runs before its
        ' Fill.
        Call SettingList_Process_Reset()
        ' Exclude
        If SettingList_Interface_cmbSettingList_Get() = "Exclude" Then
            Call SettingList_Exclude_Process_SetUp()
            Call SettingList_Exclude_Process_Fill()
        ElseIf SettingList_Interface_cmbSettingList_Get() = "Report" Then
            Call SettingList_Report_Process_SetUp()
            Call SettingList_Report_Process_Fill()
        End If
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Private Sub btnSettingOptionGo_Click(sender As System.Object, e As System.EventArgs) Handles btnSettingOptionGo.Click

        ' Exclude
        If SettingList_Interface_cmbSettingList_Get() = "Exclude" Then
            ' Exclude expands and then rebuilds its array through the same FillArray used at
            ' start-up; Report only expands.
            Call SettingList_Exclude_Process_Expand()
            Call SettingOption_Exclude_Process_FillArray()
        ElseIf SettingList_Interface_cmbSettingList_Get() = "Report" Then
            Call SettingList_Report_Process_Expand()
        End If

    End Sub

#End Region
#Region " SettingList_Process "

    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   SettingList_Process_Init()
    '
    '-----------------------------------------------------------------------------
    Sub SettingList_Process_Init()
        ' The mode and action lists are appended to, not replaced, so running this twice
        ' duplicates their items. Exclude data is loaded here before any mode is picked, and the
        ' Report data is opened last.
        SettingList_Interface_cmbSettingList_Add("Exclude")
        SettingList_Interface_cmbSettingList_Add("Report")
        SettingList_Interface_cmbSettingOption_Add("Add")
        SettingList_Interface_cmbSettingOption_Add("Update")
        SettingList_Interface_cmbSettingOption_Add("Delete")
        SettingList_Interface_cmbSettingOption_Add("Clear")

        Call SettingOption_Exclude_Process_Init()
        Call SettingList_Exclude_Process_Fill()
        Call SettingOption_Report_Data_Open()
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingList_Process_Reset()

        ' Option slot 5's label and combo are not part of this reset, so their visibility carries
        ' over across a mode change.
        lblSettingOption1.Visible = False
        lblSettingOption2.Visible = False
        lblSettingOption3.Visible = False
        lblSettingOption4.Visible = False

        cmbSettingOption1.Visible = False
        cmbSettingOption2.Visible = False
        cmbSettingOption3.Visible = False
        cmbSettingOption4.Visible = False

        chkOnSettingList.Visible = False

    End Sub
#End Region
#Region " SettingList_Interface "

#Region " cmbSettingList "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingList_Interface_cmbSettingList_Add( ByVal sValue As String )
        cmbSettingList.Items.Add(sValue)
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingList_Interface_cmbSettingList_Fill( ByVal sValue As String )
        cmbSettingList.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingList_Interface_chkOnSettingList_Fill( ByVal bValue As Boolean )
        chkOnSettingList.Checked = bValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function SettingList_Interface_chkOnSettingList_Get() As Boolean
        ' CheckState converts to Boolean by its number: Unchecked (0) gives False, while Checked
        ' (1) and Indeterminate (2) both give True.
        Return chkOnSettingList.CheckState
    End Function
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function SettingList_Interface_cmbSettingList_Get() As String
        ' The text is trimmed, so " Exclude " still matches the mode checks in the handlers.
        Return cmbSettingList.Text.Trim
    End Function
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingList_Interface_cmbSettingList_Clear()
        cmbSettingList.Items.Clear()
    End Sub

#End Region
#Region " cmbSettingOption " 
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingList_Interface_cmbSettingOption_Add( ByVal sValue As String )
        cmbSettingOption.Items.Add(sValue)
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingList_Interface_cmbSettingOption_Fill( ByVal sValue As String )
        cmbSettingOption.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function SettingList_Interface_cmbSettingOption_Get() As String
        ' Returns the action text trimmed. SettingList_Process_Init offers Add, Update, Delete and
        ' Clear, but any typed text comes back as typed.
        Return cmbSettingOption.Text.Trim
    End Function
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingList_Interface_cmbSettingOption_Clear()
        cmbSettingOption.Items.Clear()
    End Sub
#End Region

#End Region
#Region " SettingOption_Interface_Path "

#Region " Fill Label "

    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Interface_lblSettingOption1_Fill( ByVal sValue As String )
        ' Slots 1 to 5 each have the same four wrappers: a label Fill, a combo Add that appends a
        ' choice, a combo Fill that sets the shown text, and a Get that returns that text trimmed.
        lblSettingOption1.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Path_Interface_cmbSettingOption1_Add( ByVal sValue As String )
        cmbSettingOption1.Items.Add(sValue)
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Path_Interface_cmbSettingOption1_Fill(ByVal sValue As String)
        cmbSettingOption1.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function SettingOption_Path_Interface_cmbSettingOption1_Get() As String
        Return cmbSettingOption1.Text.Trim
    End Function
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Path_Interface_cmbSettingOption2_Add(ByVal sValue As String)
        cmbSettingOption2.Items.Add(sValue)
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Interface_lblSettingOption2_Fill( ByVal sValue As String )
        lblSettingOption2.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Path_Interface_cmbSettingOption3_Add(ByVal sValue As String)
        cmbSettingOption3.Items.Add(sValue)
    End Sub
    Sub SettingOption_Path_Interface_cmbSettingOption2_Fill(ByVal sValue As String)
        cmbSettingOption2.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function SettingOption_Path_Interface_cmbSettingOption2_Get() As String
        Return cmbSettingOption2.Text.Trim
    End Function
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Interface_lblSettingOption3_Fill( ByVal sValue As String )
        lblSettingOption3.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Path_Interface_cmbSettingOption3_Fill(ByVal sValue As String)
        cmbSettingOption3.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function SettingOption_Path_Interface_cmbSettingOption3_Get() As String
        Return cmbSettingOption3.Text.Trim
    End Function
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Path_Interface_cmbSettingOption4_Add(ByVal sValue As String)
        cmbSettingOption4.Items.Add(sValue)
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Interface_lblSettingOption4_Fill( ByVal sValue As String )
        lblSettingOption4.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Path_Interface_cmbSettingOption4_Fill(ByVal sValue As String)
        cmbSettingOption4.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function SettingOption_Path_Interface_cmbSettingOption4_Get() As String
        Return cmbSettingOption4.Text.Trim
    End Function
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Path_Interface_cmbSettingOption5_Add(ByVal sValue As String)
        cmbSettingOption5.Items.Add(sValue)
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Interface_lblSettingOption5_Fill( ByVal sValue As String )
        lblSettingOption5.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Path_Interface_cmbSettingOption5_Fill(ByVal sValue As String)
        cmbSettingOption5.Text = sValue
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Function SettingOption_Path_Interface_cmbSettingOption5_Get() As String
        Return cmbSettingOption5.Text.Trim
    End Function

#End Region


    '-----------------------------------------------------------------------------
    ' Name: Init the datasource 
    ' Desc:
    '
    ' Ex:
    '   SettingOption_Interface_dgSettingOption_Init()
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Interface_dgSettingOption_Init()
        ' Binds the grid to dtReport itself, so later changes to dtReport's rows appear in the
        ' grid without rebinding.
        dgSettingOption.DataSource = dtReport
    End Sub
    '-----------------------------------------------------------------------------
    ' Name: Fill the datasource
    ' Desc:
    '
    ' Ex:
    '   SettingOption_Interface_dgSettingOption_Fill()
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Interface_dgSettingOption_Fill()
        ' Refresh only repaints; the rows already come from the binding set in
        ' SettingOption_Interface_dgSettingOption_Init, and nothing is reloaded here.
        dgSettingOption.Refresh()
    End Sub
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '   
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_RecordCount_lblRecordCountSettingOption_Fill()
        ' Count - 1 leaves the grid's last row out of the total, so 11 rows show as "10 Record(s)
        ' ", with a trailing space.
        lblRecordCountSettingOption.Text = dgSettingOption.Rows.Count - 1 & " Record(s) "
    End Sub

#End Region
#Region "Setting Option Exclude"

#Region " SettingOption_Exclude_Process_Init "
    '-----------------------------------------------------------------------------
    ' Name:
    ' Desc:
    '
    ' Ex:
    '
    '-----------------------------------------------------------------------------
    Sub SettingOption_Exclude_Process_Init()
        ' Exclude set-up is just its FillArray, the same step btnSettingOptionGo_Click runs after
        ' expanding in Exclude mode.
        SettingOption_Exclude_Process_FillArray()
    End Sub
#End Region

#End Region

#End Region

End Class
