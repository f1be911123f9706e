Imports WindowsApplication1

' Contact lists, contacts, contact commands, form info: each run from the main window after
' login, as a user clicks them.
Public Class ContactTests

    ' A category "Plumbers" with the contact list "Leads" (id 1) and the given contacts
    ' (iContactListId, sUrl, sUsedStatus, iAlexa, bSelected), then the demo login; the contact
    ' list tab is shown.
    Private Shared Function StartMain(ParamArray asContact() As String) As frmContactPro
        FreshInstall()
        UseWebStandIn()
        ' On a new install these rows get id 1: Canada is country 1, Plumbers is category 1, and
        ' Leads is contact list 1.
        Sql("INSERT INTO tblCountry(sCountry) VALUES('Canada')")
        Sql("INSERT INTO tblCategory(sCategory, iCountryId) VALUES('Plumbers', 1)")
        Sql("INSERT INTO tblContactList(iCategoryId, sContactListName) VALUES(1, 'Leads')")
        For Each s In asContact
            ' Each argument supplies the five values after iCategoryId. For example, "1, 'a.com',
            ' '', 0, 0" puts a.com in Leads, unticked, with an empty status and rank 0. A
            ' bSelected of -1 marks a ticked row.
            Sql("INSERT INTO tblContact(iCategoryId, iContactListId, sUrl, sUsedStatus, iAlexa, bSelected) VALUES(1, " & s & ")")
        Next
        Dim m = LogInToMain()
        ' The contact list tab is selected before any test step runs.
        m.tabApp.SelectTab("tabContactList")
        Return m
    End Function

    Private Shared Sub Go(ByVal cmb As ComboBox, ByVal sCommand As String, ByVal btn As Button)
        cmb.Text = sCommand
        btn.PerformClick()
        ' Unlike the Go of the keyword tests, this also runs pending window messages, so the
        ' effects of the click are in place before the next assert.
        Application.DoEvents()
    End Sub

    ' Raises the grid's event (OnClick or OnCellContentClick) as a mouse click on that cell does.
    Private Shared Sub ClickCell(ByVal dg As DataGridView, ByVal iRow As Integer, ByVal sColumn As String, Optional ByVal sEvent As String = "OnClick")
        dg.CurrentCell = dg.Rows(iRow).Cells(sColumn)
        ' Each event takes its own argument type: OnCellContentClick needs the cell's column and
        ' row, while OnClick takes plain EventArgs.
        Dim oArgs As EventArgs = If(sEvent = "OnCellContentClick", New DataGridViewCellEventArgs(dg.CurrentCell.ColumnIndex, iRow), EventArgs.Empty)
        ' Passing the argument type to GetMethod picks the one overload that takes it, so each
        ' event gets the right arguments.
        GetType(DataGridView).GetMethod(sEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {oArgs.GetType()}, Nothing).Invoke(dg, {oArgs})
        ' The tick the click made is committed, as leaving the grid for a button does.
        dg.EndEdit()
    End Sub

    Private Shared Function Urls(Optional ByVal sWhere As String = "1 = 1") As String
        ' sWhere is put into the SQL as it stands; the default "1 = 1" matches every row. Sorting
        ' by sUrl makes the text independent of insert order, and "bSelected" alone matches the
        ' ticked rows.
        Return String.Join(",", Sql("SELECT sUrl FROM tblContact WHERE " & sWhere & " ORDER BY sUrl").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Function

    Private Shared Function GridUrls(ByVal m As frmContactPro) As String
        ' Unlike Urls, this keeps the grid's own order, so tests can check how the grid is ordered
        ' and filtered.
        Return String.Join(",", m.dgContact.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("sUrl").Value.ToString()))
    End Function

    <Fact>
    Public Sub ContactListsAreAddedRenamedPickedAndDeleted()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = StartMain("1, 'a.com', '', 0, 0")
                      For Each sName In {"Shops", "Homes", "Homes"}
                          m.cmbContactListName.Text = sName
                          Go(m.cmbCommandContactList, "Add", m.btnGoContactList)
                      Next
                      ' The second Homes is refused with this message, so only one Homes row is
                      ' added.
                      Assert.Contains("Url Type is Already Available", oAnswer.Messages)
                      ' The list box is in name order, not in the order the lists were added.
                      Assert.Equal({"Homes", "Leads", "Shops"}, m.cmbContactListName.Items.Cast(Of String).ToArray())

                      m.cmbContactListName.SelectedItem = "Leads"
                      Assert.Equal("a.com", GridUrls(m))
                      Go(m.cmbCommandContactList, "Delete", m.btnGoContactList)
                      ' Leads still holds a.com, so deleting it is refused with this message.
                      Assert.Contains("This Url KeywordsContactListName is Applied", oAnswer.Messages)

                      m.cmbContactListName.SelectedItem = "Shops"
                      m.cmbContactListName.Text = "Stores"
                      ' Update renames the picked list, Shops, to the typed name, Stores.
                      Go(m.cmbCommandContactList, "Update", m.btnGoContactList)
                      m.cmbContactListName.SelectedItem = "Homes"
                      Go(m.cmbCommandContactList, "Delete", m.btnGoContactList)
                      ' Homes had no contacts, so its delete went through, leaving Leads and
                      ' Stores in both the table and the box.
                      Assert.Equal("Leads,Stores", String.Join(",", Sql("SELECT sContactListName FROM tblContactList ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
                      Assert.Equal({"Leads", "Stores"}, m.cmbContactListName.Items.Cast(Of String).ToArray())

                      m.cmbContactListName.Text = "Leads"
                      Go(m.cmbCommandContactList, "Clear", m.btnGoContactList)
                      Assert.Equal("", m.cmbContactListName.Text)
                      ' Clear only empties the text; both list names stay in the box.
                      Assert.Equal(2, m.cmbContactListName.Items.Count)
                      m.cmbContactListName.Text = "Leads"
                      Go(m.cmbCommandContactList, "Refresh", m.btnGoContactList)
                      ' Refresh reloads the grid for the typed name, and the contacts of Leads
                      ' show again.
                      Assert.Equal("a.com", GridUrls(m))
                  End Using
              End Sub)
    End Sub

    ' A list name used in another category too: the current category's list gets the contacts.
    <Fact>
    Public Sub ListNameOfAnotherCategoryKeepsItsContacts()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = StartMain("1, 'a.com', '', 0, 0")
                      m.cmbNameCategory.Text = "Bakers"
                      ' The new category Bakers becomes current, so the next list belongs to it
                      ' even though it reuses the name Leads.
                      Go(m.cmbCategoryEdit, "Add", m.btnGoCategoryEdit)
                      m.cmbContactListName.Text = "Leads"
                      ' The name Leads is accepted here because the other Leads is in a different
                      ' category.
                      Go(m.cmbCommandContactList, "Add", m.btnGoContactList)
                      m.txtUrlContactContact.Text = "bread.com"
                      Go(m.cmbCommandContactContact, "Add", m.btnGoContactContact)
                      Assert.Equal("bread.com", GridUrls(m))
                      ' bread.com went to the new list only, and list 1 still holds just a.com.
                      Assert.Equal("a.com", Urls("iContactListId = 1"))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub ContactsAreAddedEditedAndTicked()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = StartMain()
                      m.txtUrlContactContact.Text = "a.com"
                      Go(m.cmbCommandContactContact, "Add", m.btnGoContactContact)
                      ' No list is picked yet, so adding a contact is refused with this message.
                      Assert.Contains("Url Type Id Not Defined", oAnswer.Messages)

                      m.cmbContactListName.SelectedItem = "Leads"
                      For Each sUrl In {"a.com", "b.com", "a.com"}
                          m.txtUrlContactContact.Text = sUrl
                          m.cmbStatusContactContact.Text = "Accepted"
                          Go(m.cmbCommandContactContact, "Add", m.btnGoContactContact)
                      Next
                      ' The third entry repeats a.com and is refused, so the grid keeps two rows.
                      Assert.Contains("Url is Already Available", oAnswer.Messages)
                      Assert.Equal("a.com,b.com", GridUrls(m))

                      ClickCell(m.dgContact, 1, "sUrl")
                      ' Clicking a URL cell copies that row's address into the edit box, which the
                      ' Update then changes.
                      Assert.Equal("b.com", m.txtUrlContactContact.Text)
                      m.txtUrlContactContact.Text = "b.com/contact"
                      m.cmbStatusContactContact.Text = "Rejected"
                      Go(m.cmbCommandContactContact, "Update", m.btnGoContactContact)
                      Assert.Equal("a.com,b.com/contact", GridUrls(m))
                      ' Update writes both the new address and the new status to the row that was
                      ' clicked.
                      Assert.Equal("Rejected", Sql("SELECT sUsedStatus FROM tblContact WHERE sUrl = 'b.com/contact'").Rows(0)(0))
                      Assert.Contains("Rejected", m.cmbStatusContactContact.Items.Cast(Of String))

                      ClickCell(m.dgContact, 0, "bSelected", "OnCellContentClick")
                      ' Ticking the check cell of row 0 is written to the database right away, and
                      ' only that row is ticked.
                      Assert.Equal("a.com", Urls("bSelected"))
                      m.chkAllContact.Checked = True
                      ' Ticking the all box ticks every row of the list, and unticking it clears
                      ' them all.
                      Assert.Equal("a.com,b.com/contact", Urls("bSelected"))
                      m.chkAllContact.Checked = False
                      Assert.Equal("", Urls("bSelected"))
                      Go(m.cmbCommandContactContact, "Clear", m.btnGoContactContact)
                      ' Clear empties both the address box and the status box.
                      Assert.Equal("", m.txtUrlContactContact.Text & m.cmbStatusContactContact.Text)
                  End Using
              End Sub)
    End Sub

    <Theory>
    <InlineData("Delete Result - Selected", "b.com,c.com,d.com,z.com")>
    <InlineData("Delete Result - All", "z.com")>
    <InlineData("Delete Result - Accepted", "b.com,c.com,d.com,z.com")>
    <InlineData("Delete Result - Rejected", "a.com,c.com,d.com,z.com")>
    <InlineData("Delete Result - Empty", "a.com,b.com,d.com,z.com")>
    Public Sub DeleteResultDeletesItsRowsOfTheList(ByVal sCommand As String, ByVal sLeft As String)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      ' Leads holds a (Accepted, ticked), b (Rejected), c (status NULL) and d
                      ' (status ''). z is in list 2, ticked and Accepted, and must survive every
                      ' command.
                      Dim m = StartMain("1, 'a.com', 'Accepted', 0, -1", "1, 'b.com', 'Rejected', 0, 0", "1, 'c.com', NULL, 0, 0", "1, 'd.com', '', 0, 0", "2, 'z.com', 'Accepted', 0, -1")
                      m.cmbContactListName.SelectedItem = "Leads"
                      Go(m.cmbCommandContactContact, sCommand, m.btnGoContactContact)
                      ' Each command deletes only within Leads. Selected and Accepted remove only
                      ' a.com. Rejected removes b.com. Empty removes c.com, whose status is NULL,
                      ' but keeps d.com, whose status is the empty string.
                      Assert.Equal(sLeft, Urls())
                      ' The grid is reloaded after the delete and shows exactly the rows left in
                      ' Leads.
                      Assert.Equal(Urls("iContactListId = 1"), GridUrls(m))
                  End Using
              End Sub)
    End Sub

    <Theory>
    <InlineData("Order - Alexa - Desc", "", "shop.com,bravo.com,alpha.com/shop")>
    <InlineData("Order - Alphabet - Asc", "", "alpha.com/shop,bravo.com,shop.com")>
    <InlineData("Filter", "shop", "shop.com,alpha.com/shop")>
    <InlineData("Filter Result - Not In Url", "shop", "bravo.com")>
    Public Sub OrderAndFilterRefillTheGrid(ByVal sCommand As String, ByVal sValue As String, ByVal sShown As String)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      ' The ranks are shop.com 300, alpha.com/shop 100 and bravo.com 200. So
                      ' descending rank gives shop, bravo, alpha, while the filter "shop" keeps
                      ' shop.com and alpha.com/shop in their insert order.
                      Dim m = StartMain("1, 'shop.com', '', 300, 0", "1, 'alpha.com/shop', '', 100, 0", "1, 'bravo.com', '', 200, 0")
                      m.cmbContactListName.SelectedItem = "Leads"
                      m.cmbValue1ContactCommand.Text = sValue
                      Go(m.cmbCommandContactCommand, sCommand, m.btnGoContactCommand)
                      Assert.Equal(sShown, GridUrls(m))
                  End Using
              End Sub)
    End Sub

    <Theory>
    <InlineData("Move - Alexa - -1", "", "Leads -1", "a.com", Nothing)>
    <InlineData("Move - Alexa - >=", "50000", "Leads >=50000", "c.com", Nothing)>
    <InlineData("Move - Alexa - <=", "50000", "Leads <=50000", "a.com,b.com", Nothing)>
    <InlineData("Move - Alexa - >=", "", "", "", "Input Is Empty")>
    <InlineData("Move - Alexa - <=", "many", "", "", "Please Enter A Number")>
    Public Sub MoveAlexaMovesByRankIntoANewList(ByVal sCommand As String, ByVal sValue As String, ByVal sList As String, ByVal sMoved As String, ByVal sMessage As String)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      ' The ranks are a.com -1, b.com 100 and c.com 90000. The rank -1 counts as
                      ' at most 50000, so "<= 50000" moves both a.com and b.com.
                      Dim m = StartMain("1, 'a.com', '', -1, 0", "1, 'b.com', '', 100, 0", "1, 'c.com', '', 90000, 0")
                      m.cmbContactListName.SelectedItem = "Leads"
                      ' The command is picked from the combo's items rather than typed.
                      m.cmbCommandContactCommand.SelectedItem = sCommand
                      m.cmbValue1ContactCommand.Text = sValue
                      m.btnGoContactCommand.PerformClick()
                      ' Moved rows end up in a list with an id above 1. Each move makes a list
                      ' named after Leads, a space and the command's suffix, such as "Leads
                      ' >=50000".
                      Assert.Equal(sMoved, Urls("iContactListId > 1"))
                      ' An empty or non-numeric value is refused, and no list is made.
                      Assert.Equal(sList, String.Join(",", Sql("SELECT sContactListName FROM tblContactList WHERE iContactListId > 1").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
                      If sMessage IsNot Nothing Then Assert.Contains(sMessage, oAnswer.Messages)
                      If sList <> "" Then Assert.Contains(sList, m.cmbContactListName.Items.Cast(Of String))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub ContactCommandsWorkOnTheTickedRows()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = StartMain("1, 'www.a.com/contact', '', 5, 0", "1, 'b.com', 'New', NULL, 0", "1, 'c.com', '', 7, 0", "1, 'c.com', '', 7, 0", "9, 'b.com', '', 0, 0")
                      ' A day-first culture: the rank date of b.com (5 December) is moved unchanged.
                      Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                      ' The date is written as text in year-month-day form; the assert below reads
                      ' it back under the day-first culture.
                      Sql("UPDATE tblContact SET dAlexaUpdated = '2026-12-05 00:00:00' WHERE sUrl = 'b.com'")
                      Go(m.cmbCommandContactCommand, "Navigate - Url", m.btnGoContactCommand)
                      ' No list is picked yet, so Navigate has no row to work on.
                      Assert.Contains("Please Choose A Row", oAnswer.Messages)
                      m.cmbContactListName.SelectedItem = "Leads"
                      Go(m.cmbCommandContactCommand, "Others - Reduce Selected To Root Url", m.btnGoContactCommand)
                      Assert.Contains("Nothing Is Selected", oAnswer.Messages)
                      ClickCell(m.dgContact, 0, "bSelected", "OnCellContentClick")
                      Go(m.cmbCommandContactCommand, "Others - Reduce Selected To Root Url", m.btnGoContactCommand)
                      Assert.Equal("a.com,b.com,c.com,c.com", GridUrls(m))

                      Go(m.cmbCommandContactCommand, "Delete Duplicate", m.btnGoContactCommand)
                      ' One of the two identical c.com rows is removed; b.com in list 9 does not
                      ' count as a duplicate here.
                      Assert.Equal("a.com,b.com,c.com", GridUrls(m))

                      m.cmbCommandContactCommand.SelectedItem = "Select"
                      m.btnGoContactCommand.PerformClick()
                      ' Select with no value leaves the ticks as they were: a.com, ticked earlier,
                      ' is still the only ticked row.
                      Assert.Equal("a.com", Urls("bSelected"))
                      m.cmbValue1ContactCommand.SelectedItem = "1"
                      m.btnGoContactCommand.PerformClick()
                      Go(m.cmbCommandContactCommand, "Send Result To Output - New", m.btnGoContactCommand)
                      ' After Select with the value "1", both a.com and b.com are sent, one per
                      ' line, ending in CRLF.
                      Assert.Equal("a.com" & vbCrLf & "b.com" & vbCrLf, m.txtOutputInput.Text)
                      ' Sending to output also switches to the output tab, so the test goes back
                      ' to the list tab afterwards.
                      Assert.Same(m.tabOutputInput, m.tabApp.SelectedTab)
                      m.tabApp.SelectTab("tabContactList")

                      m.cmbCommandContactCommand.SelectedItem = "Move Result - Selected"
                      m.cmbValue1ContactCommand.Text = "Picked"
                      m.btnGoContactCommand.PerformClick()
                      Assert.Equal("c.com", GridUrls(m))
                      ' Move Result - Selected creates the list "Picked" and moves the two ticked
                      ' rows into it, leaving only c.com in the Leads grid.
                      Assert.Equal("a.com,b.com", Urls("iContactListId = (SELECT iContactListId FROM tblContactList WHERE sContactListName = 'Picked')"))
                      ' The VB literal #12/5/2026# is month-first, so this is 5 December. The
                      ' moved b.com keeps that date under en-GB. The copy in list 9 is left out by
                      ' the filter.
                      Assert.Equal(#12/5/2026#, CDate(Sql("SELECT dAlexaUpdated FROM tblContact WHERE sUrl = 'b.com' AND iContactListId <> 9").Rows(0)(0)))
                      Assert.Contains("Picked", m.cmbContactListName.Items.Cast(Of String))

                      ClickCell(m.dgContact, 0, "bSelected", "OnCellContentClick")
                      Go(m.cmbCommandContactCommand, "Send Result To Output - Add", m.btnGoContactCommand)
                      ' Add puts the newly sent c.com before the text already in the box, not
                      ' after it.
                      Assert.Equal("c.com" & vbCrLf & "a.com" & vbCrLf & "b.com" & vbCrLf, m.txtOutputInput.Text)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub FormInfoAndItsFieldsAreKeptPerList()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = StartMain("1, 'a.com', '', 0, 0", "1, 'b.com', '', 0, 0")
                      m.cmbContactListName.SelectedItem = "Leads"
                      m.tabContact.SelectTab("tabFormInfo")
                      For Each sUrl In {"http://a.com/contact", "http://b.com/contact"}
                          m.cmbUrlFormInfo.Text = sUrl
                          m.cmbSubmitTypeFormInfo.Text = "Submit By Form - First"
                          m.cmbSubmitValue.Text = "Send"
                          Go(m.cmbCommandEditFormInfo, "Add", m.btnGoFormInfo)
                      Next
                      ' After the two adds, the first form is shown as record 1 of 2.
                      Assert.Equal("Record 1 of 2", m.lblRecordCountFormInfo.Text)
                      m.btnMoveNextFormInfo.PerformClick()
                      m.btnMoveNextFormInfo.PerformClick()
                      ' Next from the last record wraps to the first, so the steps run 1, 2, 1 and
                      ' then back to 2 with Previous.
                      m.btnMovePreviousFormInfo.PerformClick()
                      Assert.Equal("Record 2 of 2", m.lblRecordCountFormInfo.Text)
                      Assert.Equal("http://b.com/contact", m.cmbUrlFormInfo.Text)

                      m.cmbUrlFormInfo.Text = "http://b.com/contact-us"
                      Go(m.cmbCommandEditFormInfo, "Update", m.btnGoFormInfo)
                      m.cmbStatusFormInfo.Text = "Success"
                      m.btnUpdateStatusFormInfo.PerformClick()
                      Dim r = Sql("SELECT * FROM tblContactForm WHERE iContactFormId = 2").Rows(0)
                      ' The URL change is saved as form 2, and the status is saved with today's
                      ' date as its start. Both sides turn the date into text under the same
                      ' culture.
                      Assert.Equal("http://b.com/contact-us|Success|" & Today, r("sUrl") & "|" & r("sTestStatus") & "|" & CDate(r("oStartDate")))

                      For Each sField In {"name=Ann", "email=a@x.com", "email=ann@x.com"}
                          m.cmbFieldNameFormInfo.Text = sField.Split("="c)(0)
                          m.cmbFieldValueFormInfo.Text = sField.Split("="c)(1)
                          Go(m.cmbCommandFieldFormInfo, "Add", m.btnGoFieldFormInfo)
                      Next
                      ClickCell(m.dgFieldFormInfo, 0, "sFieldName", "OnCellContentClick")
                      ' Clicking the first field row fills the field boxes from that row; it is
                      ' the name field.
                      Assert.Equal("Ann", m.cmbFieldValueFormInfo.Text)
                      Go(m.cmbCommandFieldFormInfo, "Delete", m.btnGoFieldFormInfo)
                      Go(m.cmbCommandFieldFormInfo, "Clear", m.btnGoFieldFormInfo)
                      Assert.Equal("", m.cmbFieldNameFormInfo.Text & m.cmbFieldValueFormInfo.Text)
                      Assert.Equal("email=ann@x.com", String.Join(";", Sql("SELECT sFieldName || '=' || sFieldValue FROM tblContactFormField WHERE iContactFormId = 2").Rows.Cast(Of DataRow).Select(Function(x) x(0))))
                      ' The field grid matches the table, with one row left.
                      Assert.Equal(1, m.dgFieldFormInfo.Rows.Cast(Of DataGridViewRow).Count(Function(x) Not x.IsNewRow))

                      Go(m.cmbCommandEditFormInfo, "Clear", m.btnGoFormInfo)
                      Assert.Equal("", m.cmbUrlFormInfo.Text & m.cmbSubmitValue.Text)
                      Go(m.cmbCommandEditFormInfo, "Refresh", m.btnGoFormInfo)
                      ' Clear empties the boxes, and Refresh reloads the list's forms, showing the
                      ' first one again.
                      Assert.Equal("http://a.com/contact", m.cmbUrlFormInfo.Text)

                      m.tabContact.SelectTab("tabList")
                      ClickCell(m.dgContact, 1, "sUrl", "OnCellContentClick")
                      ' Clicking the URL cell of row 1 (b.com) switches to the form tab and shows
                      ' b.com's form, record 2.
                      Assert.Same(m.tabFormInfo, m.tabContact.SelectedTab)
                      Assert.Equal("Record 2 of 2", m.lblRecordCountFormInfo.Text)
                      Go(m.cmbCommandEditFormInfo, "Delete", m.btnGoFormInfo)
                      Assert.Equal("Record 1 of 1", m.lblRecordCountFormInfo.Text)
                      ' Deleting the form also removes its fields, so none are left in the whole
                      ' table.
                      Assert.Equal(0, Sql("SELECT * FROM tblContactFormField").Rows.Count)
                  End Using
              End Sub)
    End Sub

    ' Get Alexa ranks each contact of the list from the stand-in's data, one page after another;
    ' a site with no rank keeps the one it had.
    <Fact>
    Public Sub GetAlexaRanksEveryContactOfTheList()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = StartMain("1, 'harbourplumbing.example', '', -1, 0", "1, 'citybakery.example', '', -1, 0", "1, 'nosuch.example', '', 9, 0")
                      m.cmbContactListName.SelectedItem = "Leads"
                      Go(m.cmbCommandContactCommand, "Get Alexa", m.btnGoContactCommand)
                      ' The ranks are fetched in the background, so the test waits until the
                      ' answerer has seen the "Done" message.
                      Assert.True(WaitFor(Function() oAnswer.Messages.Contains("Done")))
                      Assert.Equal("citybakery.example 5,harbourplumbing.example 1,nosuch.example 9", String.Join(",", Sql("SELECT sUrl || ' ' || iAlexa FROM tblContact ORDER BY sUrl").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString())))
                  End Using
              End Sub)
    End Sub

    ' The chosen contact's address, or its site's, goes to the default browser (stubs/bin/xdg-open
    ' records it in ~/xdg-open.log). An address stored with its scheme opens as it is.
    <Theory>
    <InlineData("Navigate - Url", "www.beta.com/contact/us", "http://www.beta.com/contact/us")>
    <InlineData("Navigate - Base Url", "www.beta.com/contact/us", "http://www.beta.com")>
    <InlineData("Open In Browser - Url", "www.beta.com/contact/us", "http://www.beta.com/contact/us")>
    <InlineData("Open In Browser - Base", "www.beta.com/contact/us", "http://www.beta.com")>
    <InlineData("Double Click", "www.beta.com/contact/us", "http://www.beta.com/contact/us")>
    <InlineData("Navigate - Url", "https://beta.com/contact", "https://beta.com/contact")>
    <InlineData("Open In Browser - Url", "http://beta.com/contact", "http://beta.com/contact")>
    <InlineData("Double Click", "http://beta.com/contact", "http://beta.com/contact")>
    Public Sub UrlCommandsOpenTheContactInTheBrowser(ByVal sCommand As String, ByVal sStored As String, ByVal sOpened As String)
        Dim sLog As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "xdg-open.log")
        ' The log is removed first, so an entry from an earlier test cannot satisfy the wait
        ' below.
        IO.File.Delete(sLog)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = StartMain("1, '" & sStored & "', '', 0, 0")
                      m.cmbContactListName.SelectedItem = "Leads"
                      ' A plain click on the URL cell makes row 0 the chosen contact for the
                      ' command.
                      ClickCell(m.dgContact, 0, "sUrl")
                      If sCommand = "Double Click" Then
                          ' OnDoubleClick is protected, so it is raised through reflection, as a
                          ' double click on the grid would raise it.
                          GetType(DataGridView).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m.dgContact, {EventArgs.Empty})
                      Else
                          Go(m.cmbCommandContactCommand, sCommand, m.btnGoContactCommand)
                      End If
                  End Using
              End Sub)
        ' The browser is opened by a separate process, so the test waits until the log holds a
        ' line.
        Assert.True(WaitFor(Function() IO.File.Exists(sLog) AndAlso IO.File.ReadAllText(sLog).Trim().Length > 0))
        Assert.Equal(sOpened, IO.File.ReadAllText(sLog).Trim())
    End Sub
End Class
