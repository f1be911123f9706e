Imports WindowsApplication1

' These tests drive the main window after login as a user does: text, Go, clicks.
Public MustInherit Class KeywordMainWindowTest

    ' A new install (plus the rows of sSetup unless bFresh is False) and the web stand-in, then
    ' the body on the main window opened by logging in as demo; the login's message is dropped.
    Protected Shared Sub WithMain(ByVal oBody As Action(Of frmContactPro, MessageBoxAnswerer), Optional ByVal sSetup As String = Nothing, Optional ByVal bFresh As Boolean = True)
        ' With bFresh False, the database of an earlier call is kept with all its rows, so a test
        ' can log in twice and check what the first session left behind, as the bookmark test
        ' does. In that case the open connection is closed rather than replaced by a new install.
        If bFresh Then FreshInstall() Else mDb.cnDb.Close()
        ' The setup rows are written before the login, so they are already in the database when
        ' the main window opens and fills its boxes. Tests can therefore pick them by SelectedItem
        ' straight away.
        If sSetup IsNot Nothing Then Sql(sSetup)
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = LogInToMain()
                      ' Whatever the login showed is dropped here, so a body can compare the whole
                      ' list with Assert.Equal. For example, the country test expects exactly one
                      ' message in its body.
                      oAnswer.Messages.Clear()
                      oBody(m, oAnswer)
                  End Using
              End Sub)
    End Sub

    ' Types the command into its combo and clicks its Go button.
    Protected Shared Sub Go(ByVal cmbCommand As ComboBox, ByVal sCommand As String, ByVal btnGo As Button)
        ' The Go button acts on whatever text the combo holds, so the text is set first. A value
        ' that is not one of the items, or an empty one, still goes through as typed.
        cmbCommand.Text = sCommand
        btnGo.PerformClick()
    End Sub

    ' Clicks a grid cell's content, as the mouse does, then leaves the cell (its edit ends).
    Protected Shared Sub ClickCell(ByVal dg As DataGridView, ByVal iRow As Integer, ByVal iColumn As Integer)
        ' The cell is made current before the event, so the handler reads the clicked row and
        ' column as the current ones.
        dg.CurrentCell = dg.Rows(iRow).Cells(iColumn)
        ' OnCellContentClick is protected, so it is reached through reflection to raise
        ' CellContentClick as a real click would. The event arguments take the column first and
        ' the row second.
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dg, {New DataGridViewCellEventArgs(iColumn, iRow)})
        dg.EndEdit()
    End Sub

    ' The keywords the grid shows, in its order or sorted.
    Protected Shared Function Shown(ByVal m As frmContactPro, Optional ByVal bSorted As Boolean = False) As String
        ' The grid's empty new-row placeholder is skipped. Convert.ToString turns a DBNull cell
        ' into "" instead of failing.
        Dim asKeyword = m.dgKeyword.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) Convert.ToString(r.Cells("sKeyword").Value))
        Return String.Join(",", If(bSorted, asKeyword.OrderBy(Function(s) s), asKeyword))
    End Function

    ' The first column of a query's rows, joined with commas.
    Protected Shared Function Ids(ByVal sSql As String) As String
        ' When the query returns no rows the result is "". Tests use this to check that tables are
        ' empty, as in the Delete Deep check.
        Return String.Join(",", Sql(sSql).Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToString(r(0))))
    End Function
End Class

' Countries, picking a country, categories, picking / next / previous, the bookmark.
Public Class CategoryTests
    Inherits KeywordMainWindowTest

    <Fact>
    Public Sub CountriesAddUpdatePickDeleteClear()
        WithMain(Sub(m, a)
                     ' The edit combo offers exactly these four commands, in this order.
                     Assert.Equal({"Add", "Update", "Delete", "Clear"}, m.cmbCountryEdit.Items.Cast(Of String)())
                     For Each sCountry As String In {"Peru", "Chile"}
                         m.cmbCountry.Text = sCountry
                         Go(m.cmbCountryEdit, "Add", m.btnGoCountryEdit)
                     Next
                     ' After each Add, the new country is left current, so the last one added
                     ' (Chile) shows in the box.
                     Assert.Equal("Chile", m.cmbCountry.Text)
                     m.cmbCountry.Text = "Uruguay"
                     ' Update renames the current country, which is Chile, to the typed name.
                     Go(m.cmbCountryEdit, "Update", m.btnGoCountryEdit)
                     ' Uruguay takes Chile's place in the list; it is not re-sorted, since Peru,
                     ' Uruguay would also be alphabetical, but no third entry appears.
                     Assert.Equal({"Peru", "Uruguay"}, m.cmbCountry.Items.Cast(Of String)())
                     Assert.Equal("Uruguay", m.cmbCountry.Text)
                     m.cmbCountry.SelectedItem = "Peru"
                     m.cmbNameCategory.Text = "Food"
                     Go(m.cmbCategoryEdit, "Add", m.btnGoCategoryEdit)
                     m.cmbCountry.SelectedItem = "Uruguay"
                     ' Uruguay has no categories, so the category box is empty and the joined text
                     ' ends in a space.
                     Assert.Equal("Uruguay ", m.cmbCountry.Text & " " & m.cmbNameCategory.Text)
                     Go(m.cmbCountryEdit, "Delete", m.btnGoCountryEdit)
                     ' Delete removes the current country (Uruguay) and leaves Peru as the only
                     ' row.
                     Assert.Equal("Peru", Ids("SELECT sCountry FROM tblCountry"))
                     ' After the delete, the window falls back to the remaining country and shows
                     ' its category, Food.
                     Assert.Equal("Peru Food", m.cmbCountry.Text & " " & m.cmbNameCategory.Text)
                     Go(m.cmbCountryEdit, "Clear", m.btnGoCountryEdit)
                     Assert.Equal("", m.cmbCountry.Text)
                     ' The only message in the whole body is this confirmation question, which the
                     ' Clear command raises and the answerer handles. The Add, Update and Delete
                     ' steps showed none.
                     Assert.Equal({"Are You Sure, This Will Delete All The Data ?"}, a.Messages)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CategoriesAddMoveUpdateDeleteClear()
        WithMain(Sub(m, a)
                     m.cmbNameCategory.Text = "Food"
                     Go(m.cmbCategoryEdit, "Add", m.btnGoCategoryEdit)
                     ' With no country in the database, a category cannot be added, and this is
                     ' the refusal.
                     Assert.Equal({"Country Id Is Not Valid"}, a.Messages)
                     For Each sCountry As String In {"Peru", "Chile"}
                         m.cmbCountry.Text = sCountry
                         Go(m.cmbCountryEdit, "Add", m.btnGoCountryEdit)
                     Next
                     ' Chile was added last and is current, so Food, Cars and Toys all get country
                     ' id 2. Food is added first and gets category id 1.
                     For Each sCategory As String In {"Food", "Cars", "Toys"}
                         m.cmbNameCategory.Text = sCategory
                         Go(m.cmbCategoryEdit, "Add", m.btnGoCategoryEdit)
                     Next
                     ' The categories are counted in name order (Cars 1, Food 2, Toys 3), and the
                     ' last one added, Toys, is current.
                     Assert.Equal("Toys Record 3 of 3", m.cmbNameCategory.Text & " " & m.lblRecordCountCategory.Text)
                     ' Next from the last record wraps to the first: Toys goes to Cars. Then
                     ' Previous twice goes Cars to Toys (wrapping) and Toys to Food.
                     m.btnMoveNext.PerformClick()
                     Assert.Equal("Cars", m.cmbNameCategory.Text)
                     m.btnMovePrevious.PerformClick()
                     m.btnMovePrevious.PerformClick()
                     Assert.Equal("Food", m.cmbNameCategory.Text)
                     m.cmbNameCategory.SelectedItem = "Cars"
                     m.cmbNameCategory.Text = "Zebra"
                     Go(m.cmbCategoryEdit, "Update", m.btnGoCategoryEdit)
                     ' The renamed Cars, now Zebra, sorts last, so it becomes record 3 of 3.
                     Assert.Equal("Zebra Record 3 of 3", m.cmbNameCategory.Text & " " & m.lblRecordCountCategory.Text)
                     m.cmbNameCategory.SelectedItem = "Toys"
                     ' The country text is typed with a trailing space and no item is picked; the
                     ' next assert shows it still names Peru.
                     m.cmbCountry.Text = "Peru " ' typed: no item picked
                     Go(m.cmbCategoryEdit, "Move Category", m.btnGoCategoryEdit)
                     ' Only Toys moved, and it is now under Peru (country id 1). Food and Zebra
                     ' stay under Chile (id 2).
                     Assert.Equal("Food 2,Toys 1,Zebra 2", Ids("SELECT sCategory || ' ' || iCountryId FROM tblCategory ORDER BY 1"))
                     ' After the move, the view stays on Chile and shows its first remaining
                     ' category, Food.
                     Assert.Equal("Chile Food", m.cmbCountry.Text & " " & m.cmbNameCategory.Text)
                     ' Food is category id 1 and is current. This puts one row under it in each of
                     ' the four tables that Delete Deep must clear.
                     Sql("INSERT INTO tblKeywordList(iCategoryId) VALUES(1); INSERT INTO tblKeyword(iKeywordListId) VALUES(1); INSERT INTO tblContactList(iCategoryId) VALUES(1); INSERT INTO tblContact(iContactListId) VALUES(1)")
                     Go(m.cmbCategoryEdit, "Delete Deep", m.btnGoCategoryEdit)
                     ' The UNION yields a single "1" if any of the four tables still has a row. An
                     ' empty result means all four are empty.
                     Assert.Equal("", Ids("SELECT 1 FROM tblKeywordList UNION SELECT 1 FROM tblKeyword UNION SELECT 1 FROM tblContactList UNION SELECT 1 FROM tblContact"))
                     ' With Food gone, Zebra is the only category left under Chile, so it is
                     ' shown.
                     Assert.Equal("Zebra", m.cmbNameCategory.Text)
                     Go(m.cmbCategoryEdit, "Delete", m.btnGoCategoryEdit)
                     ' Plain Delete removes Zebra, which has nothing hanging from it, so only Toys
                     ' (under Peru) is left.
                     Assert.Equal("Toys", Ids("SELECT sCategory FROM tblCategory"))
                     m.cmbNameCategory.Text = "Toys"
                     Go(m.cmbCategoryEdit, "Clear", m.btnGoCategoryEdit)
                     Assert.Equal("", m.cmbNameCategory.Text)
                 End Sub)
    End Sub

    ' Peru holds Food, which holds the keyword list Pizza; each mistake leaves the data as it was.
    <Theory>
    <InlineData("Country", "", "Chile", "Empty Command, Please Select A Command")>
    <InlineData("Country", "Add", "PERU", "The Country Is Already Available, Please Select Another Name")>
    <InlineData("Country", "Update", "Peru", "The Country Is Already Available, Please Choose Another Name")>
    <InlineData("Country", "Delete", "Peru", "The Country Is In Use, Please Delete The Lists First")>
    <InlineData("Category", "", "Cars", "Empty Command, Please Select A Command")>
    <InlineData("Category", "Add", "food", "The Category Is Already Available, Please Select Another Name")>
    <InlineData("Category", "Update", "Food", "The Category Is Already Available, Please Choose Another Name")>
    <InlineData("Category", "Delete", "Food", "The Category Is In Use, Please Delete First")>
    Public Sub MistakesAreRefused(ByVal sEdit As String, ByVal sCommand As String, ByVal sName As String, ByVal sMessage As String)
        WithMain(Sub(m, a)
                     ' Each case types a name, or gives an empty command, against one row holding
                     ' Peru, Food and Pizza. The duplicate checks ignore case: "PERU" and "food"
                     ' are refused just like exact matches.
                     If sEdit = "Country" Then
                         m.cmbCountry.Text = sName
                         Go(m.cmbCountryEdit, sCommand, m.btnGoCountryEdit)
                     Else
                         m.cmbNameCategory.Text = sName
                         Go(m.cmbCategoryEdit, sCommand, m.btnGoCategoryEdit)
                     End If
                     Assert.Contains(sMessage, a.Messages)
                     ' Each of the three tables holds one row, so the cross join gives exactly one
                     ' line. An added, renamed or deleted row would change the text or the row
                     ' count.
                     Assert.Equal("Peru Food Pizza", Ids("SELECT sCountry || ' ' || sCategory || ' ' || sKeywordListName FROM tblCountry, tblCategory, tblKeywordList"))
                 End Sub, "INSERT INTO tblCountry(sCountry) VALUES('Peru'); INSERT INTO tblCategory(sCategory, iCountryId) VALUES('Food', 1); INSERT INTO tblKeywordList(iCategoryId, sKeywordListName) VALUES(1, 'Pizza')")
    End Sub

    <Fact>
    Public Sub BookmarkGoToAndOpenAtTheBookmark()
        WithMain(Sub(m, a)
                     m.cmbCountry.SelectedItem = "Peru"
                     m.cmbNameCategory.SelectedItem = "Toys"
                     m.btnBookmark.PerformClick()
                     ' The setup gives Chile id 1, Peru id 2, Cars id 1, Food id 2 and Toys id 3.
                     ' So the bookmark stores Peru as 2 and Toys as 3.
                     Assert.Equal("2,3", Ids("SELECT iValue FROM tblValue WHERE sDesc IN ('CurCountry', 'CurCategory')"))
                     Assert.Equal("Toys ,Peru", m.lblCurrentCategory.Text)
                     m.cmbCountry.SelectedItem = "Chile"
                     ' Switching to Chile shows its only category, Cars, which the Go To step must
                     ' undo.
                     Assert.Equal("Cars", m.cmbNameCategory.Text)
                     m.btnGoTo.PerformClick()
                     Assert.Equal("Peru Toys", m.cmbCountry.Text & " " & m.cmbNameCategory.Text)
                     m.cmbCountry.SelectedItem = "Chile"
                     m.chkOn.Checked = True
                 End Sub, "INSERT INTO tblCountry(sCountry) VALUES('Chile'), ('Peru'); INSERT INTO tblCategory(sCategory, iCountryId) VALUES('Cars', 1), ('Food', 2), ('Toys', 2)")
        ' The first window has closed by now, and the ticked switch was written to the database as
        ' 1.
        Assert.Equal("1", Ids("SELECT iValue FROM tblValue WHERE sDesc = 'IsOn'"))
        ' Without a fresh install, the second login opens at the bookmark (Peru, Toys) rather than
        ' at Chile, which was picked last. On opening, the label reads "Peru , Toys", while after
        ' the click it read "Toys ,Peru".
        WithMain(Sub(m, a) Assert.Equal("Peru Toys Peru , Toys", m.cmbCountry.Text & " " & m.cmbNameCategory.Text & " " & m.lblCurrentCategory.Text), bFresh:=False)
    End Sub
End Class
