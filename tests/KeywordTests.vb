Imports WindowsApplication1

' Keyword lists, keywords, keyword commands, on Peru / Food.
Public Class KeywordTests
    Inherits KeywordMainWindowTest

    ' Peru / Food with the lists Pizza (three keywords) and Pasta (one).
    Friend Const sLists As String = "INSERT INTO tblCountry(sCountry) VALUES('Peru'); INSERT INTO tblCategory(sCategory, iCountryId) VALUES('Food', 1); " &
        "INSERT INTO tblKeywordList(iCategoryId, sKeywordListName) VALUES(1, 'Pizza'), (1, 'Pasta'); INSERT INTO tblKeyword(iCategoryId, iKeywordListId, sKeyword, iVolume, iBid, sUsedStatus, sNote) " &
        "VALUES(1, 1, 'cheap pizza', 100, 2, 'New', 'promo'), (1, 1, 'pizza near me', 500, 1, '', NULL), (1, 1, 'thin crust', 50, 3, 'Complete', 'promo'), (1, 2, 'pasta', NULL, NULL, NULL, NULL)"

    ''' <summary>
    ''' The list commands run in sequence on shared state. Salad is added and then renamed Noodles
    ''' by Update, so Update acts on the list that was just added, and the combo shows the names
    ''' sorted.
    ''' </summary>
    <Fact>
    Public Sub KeywordListsAddUpdatePickDeleteRefresh()
        WithMain(Sub(m, a)
                     m.cmbKeywordList.Text = "Salad"
                     Go(m.cmbCommandKeywordList, "Add", m.btnGoKeywordList)
                     m.cmbKeywordList.Text = "Noodles"
                     Go(m.cmbCommandKeywordList, "Update", m.btnGoKeywordList)
                     Assert.Equal({"Noodles", "Pasta", "Pizza"}, m.cmbKeywordList.Items.Cast(Of String)())
                     m.cmbKeywordList.SelectedItem = "Pizza"
                     Assert.Equal("cheap pizza,pizza near me,thin crust", Shown(m, True))
                     Go(m.cmbCommandKeywordList, "Delete", m.btnGoKeywordList)
                     ' Deleting Pizza while it still has keywords is refused with this message.
                     Assert.Contains("This Url KeywordsKeywordListName is Applied", a.Messages)
                     ' A keyword is inserted straight into the table; Refresh must reload it and
                     ' the count becomes "4 Record(s) ".
                     Sql("INSERT INTO tblKeyword(iCategoryId, iKeywordListId, sKeyword) VALUES(1, 1, 'deep dish')")
                     Go(m.cmbCommandKeywordList, "Refresh", m.btnGoKeywordList)
                     Assert.Equal("4 Record(s) ", m.lblRecordCountKeywords.Text)
                     m.cmbKeywordList.SelectedItem = "Pizza"
                     Go(m.cmbCommandKeywordList, "Quick Delete", m.btnGoKeywordList)
                     ' Quick Delete clears the combo. Picking Pizza again shows no keywords, yet
                     ' Pizza stays a list until the later Delete removes it.
                     Assert.Equal("", m.cmbKeywordList.Text)
                     m.cmbKeywordList.SelectedItem = "Pizza"
                     Assert.Equal("", Shown(m))
                     Go(m.cmbCommandKeywordList, "Delete", m.btnGoKeywordList)
                     Assert.Equal("Noodles,Pasta", Ids("SELECT sKeywordListName FROM tblKeywordList ORDER BY 1"))
                     ' Only Pasta's keyword survives, so Quick Delete removed all four Pizza
                     ' keywords, including deep dish.
                     Assert.Equal("pasta", Ids("SELECT sKeyword FROM tblKeyword"))
                     m.cmbKeywordList.Text = "Pasta"
                     Go(m.cmbCommandKeywordList, "Clear", m.btnGoKeywordList)
                     Assert.Equal("", m.cmbKeywordList.Text)
                 End Sub, sLists)
    End Sub

    <Fact>
    Public Sub KeywordsAddPickTickUpdateDelete()
        WithMain(Sub(m, a)
                     m.cmbKeywordList.SelectedItem = "Pasta"
                     For Each sKeyword As String In {"penne", "lasagna"}
                         m.txtKeyword.Text = sKeyword
                         m.cmbStatusKeyword.Text = "New"
                         Go(m.cmbCommandKeyword, "Add", m.btnGoKeyword)
                     Next
                     Assert.Equal("pasta,penne,lasagna", Shown(m))
                     ' Clicking a cell of row 1 (penne) loads its keyword and status into the
                     ' editors, and Update then renames that keyword to rigatoni.
                     ClickCell(m.dgKeyword, 1, 4)
                     Assert.Equal("penne New", m.txtKeyword.Text & " " & m.cmbStatusKeyword.Text)
                     m.txtKeyword.Text = "rigatoni"
                     Go(m.cmbCommandKeyword, "Update", m.btnGoKeyword)
                     ' Clicking this cell of row 2 ticks lasagna, as the query below confirms.
                     ClickCell(m.dgKeyword, 2, 3)
                     Assert.Equal("lasagna", Ids("SELECT sKeyword FROM tblKeyword WHERE bSelected"))
                     m.cmbStatusKeyword.Text = "Complete"
                     Go(m.cmbCommandKeyword, "Update Selected - Status", m.btnGoKeyword)
                     ' Update Selected - Status changes only the ticked lasagna. printf turns
                     ' pasta's NULL status into an empty string, which gives "pasta ".
                     Assert.Equal("pasta ,rigatoni New,lasagna Complete", Ids("SELECT printf('%s %s', sKeyword, sUsedStatus) FROM tblKeyword WHERE iKeywordListId = 2"))
                     m.chkAllKeyword.Checked = True
                     Assert.Equal("3", Ids("SELECT Count(*) FROM tblKeyword WHERE bSelected"))
                     m.chkAllKeyword.Checked = False
                     ' Untick all and then tick row 0 (pasta), so the delete removes pasta alone.
                     ClickCell(m.dgKeyword, 0, 3)
                     Go(m.cmbCommandKeyword, "Delete Result - Selected", m.btnGoKeyword)
                     Sql("INSERT INTO tblKeyword(iCategoryId, iKeywordListId, sKeyword) VALUES(1, 2, 'ziti')")
                     Go(m.cmbCommandKeyword, "Refresh", m.btnGoKeyword)
                     ' ziti, inserted straight into the table, appears only after Refresh.
                     Assert.Equal("ziti,lasagna,rigatoni", Shown(m))
                     Go(m.cmbCommandKeyword, "Delete Result - All", m.btnGoKeyword)
                     Assert.Equal("", Shown(m))
                     ' Delete Result - All empties Pasta but leaves Pizza's three keywords in the
                     ' table.
                     Assert.Equal("3", Ids("SELECT Count(*) FROM tblKeyword"))
                     Go(m.cmbCommandKeyword, "Clear", m.btnGoKeyword)
                     ' Clear empties both the keyword box and the status box.
                     Assert.Equal("", m.txtKeyword.Text & m.cmbStatusKeyword.Text)
                 End Sub, sLists)
    End Sub

    ' A keyword of the list is refused; one of another list only while data is globally unique.
    <Theory>
    <InlineData("pasta", False, "Keyword is Already Available")>
    <InlineData("cheap pizza", True, "Keyword is Already Available")>
    <InlineData("cheap pizza", False, Nothing)>
    Public Sub DuplicateKeywordsAreRefused(ByVal sKeyword As String, ByVal bGlobal As Boolean, ByVal sMessage As String)
        WithMain(Sub(m, a)
                     ' "pasta" is already in Pasta, so it is refused whatever the setting. "cheap
                     ' pizza" belongs to Pizza and is refused only when data is globally unique.
                     m.cmbKeywordList.SelectedItem = "Pasta"
                     m.chkDataGloballyUnique.Checked = bGlobal
                     m.txtKeyword.Text = sKeyword
                     Go(m.cmbCommandKeyword, "Add", m.btnGoKeyword)
                     ' Either exactly that one message or no message at all.
                     Assert.Equal(If(sMessage Is Nothing, {}, {sMessage}), a.Messages)
                     ' Pasta holds 1 keyword, or 2 once the add is accepted.
                     Assert.Equal(If(sMessage Is Nothing, "2", "1"), Ids("SELECT Count(*) FROM tblKeyword WHERE iKeywordListId = 2"))
                 End Sub, sLists)
    End Sub

    ''' <summary>
    ''' The volumes are 100, 500 and 50, and the bids 2, 1 and 3. Volume &gt;= 100 keeps cheap pizza
    ''' and pizza near me, and &lt;= 100 keeps cheap pizza and thin crust, so both bounds include
    ''' the value itself; the bid cases work the same way.
    ''' </summary>
    <Theory>
    <InlineData("Filter Result - By Like", "pizza", "cheap pizza,pizza near me")>
    <InlineData("Filter Result - By Not Like", "pizza", "thin crust")>
    <InlineData("Filter Result - By Volume - >=", "100", "cheap pizza,pizza near me")>
    <InlineData("Filter Result - By Volume - <=", "100", "cheap pizza,thin crust")>
    <InlineData("Filter Result - By Bid - >=", "2", "cheap pizza,thin crust")>
    <InlineData("Filter Result - By Bid - <=", "1", "pizza near me")>
    Public Sub FiltersNarrowTheList(ByVal sCommand As String, ByVal sValue As String, ByVal sShown As String)
        WithMain(Sub(m, a)
                     m.cmbKeywordList.SelectedItem = "Pizza"
                     m.cmbCommandKeywordCommand.SelectedItem = sCommand
                     ' Picking any filter command shows the note label.
                     Assert.True(m.lblNoteKeywordCommand.Visible)
                     m.cmbValue1KeywordCommand.Text = sValue
                     m.btnGoKeywordCommand.PerformClick()
                     Assert.Equal(sShown, Shown(m, True))
                 End Sub, sLists)
    End Sub

    <Theory>
    <InlineData("", "", "Empty Command")>
    <InlineData("Filter Result - By Like", "", "Input Is Empty")>
    <InlineData("Filter Result - By Bid - >=", "two", "Please Enter A Number")>
    <InlineData("Import Keyword", "Planner", "Import File Does Not Exist")>
    <InlineData("Import Keyword", "", "Please Select A Keyword List")>
    Public Sub CommandMistakesAreRefused(ByVal sCommand As String, ByVal sValue As String, ByVal sMessage As String)
        WithMain(Sub(m, a)
                     ' With an empty value no list is picked, which is why the empty Import
                     ' Keyword case asks for a keyword list.
                     If sValue <> "" Then m.cmbKeywordList.SelectedItem = "Pizza"
                     ' The path points to a file that doesn't exist, for the Import Keyword case
                     ' that names Planner.
                     m.txtPathKeywordCommand.Text = "/nowhere/keywords.txt"
                     m.cmbValue1KeywordCommand.Text = sValue
                     Go(m.cmbCommandKeywordCommand, sCommand, m.btnGoKeywordCommand)
                     Assert.Equal({sMessage}, a.Messages)
                     ' No case adds a keyword; all four keywords from sLists remain.
                     Assert.Equal("4", Ids("SELECT Count(*) FROM tblKeyword"))
                 End Sub, sLists)
    End Sub

    ' The report row says where keyword, volume and bid stand; the known keyword is skipped. A
    ' report with no bid column stores no bid.
    <Theory>
    <InlineData("2", "pasta   ,fresh pasta 2 300 4,pasta salad bowl 3 0 2")>
    <InlineData("NULL", "pasta   ,fresh pasta 2 300 0,pasta salad bowl 3 0 0")>
    Public Sub ImportKeywordReadsTheReportFormat(ByVal sBidColumn As String, ByVal sStored As String)
        Dim sFile As String = IO.Path.GetTempFileName()
        ' The file is tab-separated with CRLF line ends. After a header come fresh pasta (300, 4),
        ' pasta (90, no bid) and pasta salad bowl (no volume, 2). The setting reads column 0 as
        ' the keyword, column 1 as the volume and column 2, or none, as the bid.
        IO.File.WriteAllText(sFile, "Keyword|Volume|Bid~fresh pasta|300|4~pasta|90|~pasta salad bowl||2".Replace("|", vbTab).Replace("~", vbCrLf))
        WithMain(Sub(m, a)
                     m.cmbKeywordList.SelectedItem = "Pasta"
                     m.cmbCommandKeywordCommand.SelectedItem = "Import Keyword"
                     Assert.True(m.txtPathKeywordCommand.Visible)
                     ' Import Keyword shows the path box and offers the report names from
                     ' tblSettingReport, here only Planner.
                     Assert.Equal({"Planner"}, m.cmbValue1KeywordCommand.Items.Cast(Of String)())
                     m.txtPathKeywordCommand.Text = sFile
                     m.cmbValue1KeywordCommand.Text = "Planner"
                     m.btnGoKeywordCommand.PerformClick()
                     Assert.Equal("pasta,fresh pasta,pasta salad bowl", Shown(m))
                     ' iLength is the word count, so "fresh pasta" gives 2 and "pasta salad bowl"
                     ' gives 3. An empty volume or bid, or no bid column, is stored as 0. The
                     ' listed "pasta" from the file is skipped, and the existing row keeps its
                     ' NULLs, which printf renders as blanks.
                     Assert.Equal(sStored, Ids("SELECT printf('%s %s %s %s', sKeyword, iLength, iVolume, iBid) FROM tblKeyword WHERE iKeywordListId = 2"))
                 End Sub, sLists & "; INSERT INTO tblSettingReport(sName, iKeywordColumn, iVolumeColumn, iBidColumn, iStartRow) VALUES('Planner', 0, 1, " & sBidColumn & ", 2)")
    End Sub

    <Theory>
    <InlineData("Select Result - By Count", "2", True, "pizza near me,thin crust")>
    <InlineData("Select Result - No Status", "3", False, "pizza near me")>
    <InlineData("Select Result - By Note", "promo", True, "cheap pizza,thin crust")>
    <InlineData("Select Result - By Status", "Complete", True, "thin crust")>
    Public Sub SelectCommandsTickKeywords(ByVal sCommand As String, ByVal sValue As String, ByVal bListed As Boolean, ByVal sTicked As String)
        WithMain(Sub(m, a)
                     m.cmbKeywordList.SelectedItem = "Pizza"
                     m.cmbCommandKeywordCommand.SelectedItem = sCommand
                     ' The value combo may or may not offer sValue. No Status is run with 3, which
                     ' isn't offered, and it ticks pizza near me, the one keyword whose status is
                     ' empty.
                     Assert.Equal(bListed, m.cmbValue1KeywordCommand.Items.Contains(sValue))
                     m.cmbValue1KeywordCommand.Text = sValue
                     m.btnGoKeywordCommand.PerformClick()
                     Assert.Equal(sTicked, Ids("SELECT sKeyword FROM tblKeyword WHERE bSelected ORDER BY 1"))
                     ' The grid's ticks must agree with bSelected in the table, compared in name
                     ' order.
                     Assert.Equal(sTicked, String.Join(",", m.dgKeyword.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow AndAlso r.Cells("bSelected").Value = True).Select(Function(r) r.Cells("sKeyword").Value.ToString()).OrderBy(Function(s) s)))
                 End Sub, sLists)
    End Sub

    ' The two ticked keywords of Pizza: sent to the output, copied to Pasta, moved to a new list.
    <Fact>
    Public Sub SelectedKeywordsToOutputCopiedAndMoved()
        WithMain(Sub(m, a)
                     m.cmbKeywordList.SelectedItem = "Pizza"
                     Go(m.cmbCommandKeywordCommand, "Send Result To Output - New", m.btnGoKeywordCommand)
                     ' The setup UPDATE ticked the two promo keywords, cheap pizza and thin crust,
                     ' and these are what New writes.
                     Assert.Equal("thin crust" & vbCrLf & "cheap pizza" & vbCrLf, m.txtOutputInput.Text)
                     Assert.Equal("2 Line(s)", m.lblLineOutputInput.Text)
                     ' Sending to output switches to the output tab, so the Keyword tab is picked
                     ' again afterwards.
                     Assert.Same(m.tabOutputInput, m.tabApp.SelectedTab)
                     m.tabApp.SelectedTab = m.tabKeyword1
                     m.cmbCommandKeywordCommand.SelectedItem = "Move Result - Selected"
                     ' The Move command offers the category's list names.
                     Assert.Equal({"Pasta", "Pizza"}, m.cmbValue1KeywordCommand.Items.Cast(Of String)())
                     m.cmbValue1KeywordCommand.Text = "Pasta"
                     Go(m.cmbCommandKeywordCommand, "Copy - Selected", m.btnGoKeywordCommand)
                     ' Copy appends the two ticked keywords to Pasta and leaves them in Pizza.
                     Assert.Equal("pasta,thin crust,cheap pizza", Ids("SELECT sKeyword FROM tblKeyword WHERE iKeywordListId = 2"))
                     m.cmbValue1KeywordCommand.Text = "Snacks"
                     ' Snacks does not exist, so the move creates a new list with iKeywordListId 3
                     ' that keeps each keyword's status and leaves Pizza only pizza near me.
                     Go(m.cmbCommandKeywordCommand, "Move Result - Selected", m.btnGoKeywordCommand)
                     Assert.Equal("pizza near me", Shown(m))
                     Assert.Equal("thin crust Complete,cheap pizza New", Ids("SELECT sKeyword || ' ' || sUsedStatus FROM tblKeyword WHERE iKeywordListId = 3"))
                     m.cmbKeywordList.SelectedItem = "Pasta"
                     ' Ticking all of Pasta covers pasta and the two copies.
                     m.chkAllKeyword.Checked = True
                     ' Add: Pasta's three ticked keywords, then the output already there, once.
                     Go(m.cmbCommandKeywordCommand, "Send Result To Output - Add", m.btnGoKeywordCommand)
                     Assert.Equal("pasta" & vbCrLf & "thin crust" & vbCrLf & "cheap pizza" & vbCrLf & "thin crust" & vbCrLf & "cheap pizza" & vbCrLf, m.txtOutputInput.Text)
                 End Sub, sLists & "; UPDATE tblKeyword SET bSelected = 1 WHERE sNote = 'promo'")
    End Sub

    <Fact>
    Public Sub DeleteDuplicateKeepsOneOfEach()
        WithMain(Sub(m, a)
                     m.cmbKeywordList.SelectedItem = "Pizza"
                     ' The grid holds Pizza's three keywords plus the added thin crust and Cheap
                     ' Pizza, which is five rows besides the new row.
                     Assert.Equal(5, m.dgKeyword.Rows.Count - 1)
                     Go(m.cmbCommandKeywordCommand, "Delete Duplicate", m.btnGoKeywordCommand)
                     ' Of cheap pizza and Cheap Pizza only the capitalised one stays, so matching
                     ' ignores case. The pizza near me in Pasta is not a duplicate of Pizza's.
                     Assert.Equal("Cheap Pizza,pizza near me,thin crust", Shown(m, True))
                 End Sub, sLists & "; INSERT INTO tblKeyword(iCategoryId, iKeywordListId, sKeyword) VALUES(1, 1, 'thin crust'); INSERT INTO tblKeyword(iCategoryId, iKeywordListId, sKeyword) VALUES(1, 1, 'Cheap Pizza'); INSERT INTO tblKeyword(iCategoryId, iKeywordListId, sKeyword) VALUES(1, 2, 'pizza near me')")
    End Sub

    ' With no list picked, the grid shows the category's keywords of no list; Delete Result - All
    ' deletes those and leaves another category's.
    <Fact>
    Public Sub DeleteAllWithNoListKeepsOtherCategories()
        WithMain(Sub(m, a)
                     Go(m.cmbCommandKeyword, "Delete Result - All", m.btnGoKeyword)
                     ' iKeywordListId -1 marks a keyword of no list. Category 1's "loose" is gone,
                     ' and category 2's "other loose" stays.
                     Assert.Equal("other loose", Ids("SELECT sKeyword FROM tblKeyword WHERE iKeywordListId = -1"))
                 End Sub, sLists & "; INSERT INTO tblCategory(sCategory, iCountryId) VALUES('Wine', 1); INSERT INTO tblKeyword(iCategoryId, iKeywordListId, sKeyword) VALUES(1, -1, 'loose'), (2, -1, 'other loose')")
    End Sub

    ' The list's name is the query; each suggestion the stand-in computes from its sites is added.
    <Fact>
    Public Sub GetGoogleSuggestAddsTheSuggestions()
        WithMain(Sub(m, a)
                     m.cmbKeywordList.SelectedItem = "Fresh"
                     ' Fresh starts empty, and afterwards it holds its own name as a keyword
                     ' beside the suggestion "fresh bread".
                     Go(m.cmbCommandKeywordCommand, "Get Google Suggest", m.btnGoKeywordCommand)
                     Assert.Equal("fresh,fresh bread", Shown(m, True))
                 End Sub, sLists & "; INSERT INTO tblKeywordList(iCategoryId, sKeywordListName) VALUES(1, 'Fresh')")
    End Sub
End Class
