Imports System.IO
Imports WindowsApplication1

' Search engine results and each site's contact form, Verify Google Captcha and Add To 3. Url
' List, the result commands; run from the main window after login against the web stand-in.
Public Class FindContactTests

    ' A category with the keyword list "Sites" (plumber and landscaping ticked), and the results
    ' a search left: two of three ticked, the first with its contact form.
    Private Shared Sub AddRows(ByVal bResults As Boolean)
        ' The literal 1 in the later inserts points at these first rows, so AddRows expects empty
        ' tables, which is why every test calls FreshInstall before it.
        Sql("INSERT INTO tblCountry(sCountry) VALUES('Australia')")
        Sql("INSERT INTO tblCategory(sCategory, iCountryId) VALUES('Trades', 1)")
        Sql("INSERT INTO tblKeywordList(iCategoryId, sKeywordListName) VALUES(1, 'Sites')")
        ' Only plumber and landscaping are ticked; dentist has bSelected 0, so the By Selected
        ' Keywords search covers just those two keywords.
        Sql("INSERT INTO tblKeyword(iCategoryId, iKeywordListId, sKeyword, bSelected) VALUES(1, 1, 'plumber', 1), (1, 1, 'dentist', 0), (1, 1, 'landscaping', 1)")
        If bResults Then
            ' There are three results. Row 1 is harbourplumbing, ticked, from Google page 1. Row 2
            ' is citybakery, ticked, from Yahoo page 2. Row 3 is greenleafgardens, unticked, from
            ' Bing. Later tests depend on these ticks: Delete Result - Selected leaves only
            ' greenleafgardens, and Move or Add To 3. Url List carries only citybakery and
            ' harbourplumbing.
            Sql("INSERT INTO tblFindContact(bSelected, sUrl, sKeyword, sSearchEngine, iPage, sUsedStatus) VALUES(1, 'harbourplumbing.example/contact.html', 'plumber', 'Google', 1, 'Found'), (1, 'citybakery.example/contact.html', 'cake', 'Yahoo', 2, 'Found'), (0, 'greenleafgardens.example/contactus.html', 'garden', 'Bing', 1, 'Found')")
            ' Only the first result gets a form, bound to it through iFindContactId 1, with the
            ' submit type By Form Name and the value enquiry.
            Sql("INSERT INTO tblFindContactForm(iFindContactId, sUrl, sFillFormType, sFormName, sSubmitFormType, sSubmitValue) VALUES(1, 'http://harbourplumbing.example/contact.html', 'By Name', 'enquiry', 'By Form Name', 'enquiry')")
            ' The phone field is stored with a NULL value. SQLite's group_concat skips NULLs, so
            ' the trailing comma that the Move Result To Contact List case expects means the
            ' copied phone field holds an empty string instead.
            Sql("INSERT INTO tblFindContactFormField(iFindContactFormId, sFieldName, sFieldValue) VALUES(1, 'name', '[name]'), (1, 'message', '[message]'), (1, 'phone', NULL)")
        End If
    End Sub

    ' Logs in as demo and shows the Find Contact tab.
    Private Shared Function Open() As frmContactPro
        Dim m = LogInToMain()
        m.tabApp.SelectedTab = m.abFindContact
        Return m
    End Function

    ' Picks (or types) the command, fills the values and clicks Go, as a user does.
    Private Shared Sub Go(ByVal m As frmContactPro, ByVal sCommand As String, Optional ByVal sValue1 As String = "", Optional ByVal sEngines As String = "Google", Optional ByVal sPages As String = "1")
        ' A command that is not in the list, such as the empty one the mistake cases use, can't be
        ' selected as an item, so it is typed into the combo's text instead.
        If m.cmbCommandFindContact.Items.Contains(sCommand) Then m.cmbCommandFindContact.SelectedItem = sCommand Else m.cmbCommandFindContact.Text = sCommand
        m.cmbValue1FindContact.Text = sValue1
        ' Several engines go in as one text joined by " & ", for example "Google & Bing". The page
        ' count goes to the fourth value box, and the third is left as it is.
        m.cmbValue2FindContact.Text = sEngines
        m.cmbValue4FindContact.Text = sPages
        m.btnGoFindContact.PerformClick()
    End Sub

    Private Shared Function Hosts(ByVal sSql As String) As String
        ' Each row's first column is cut at its first dot, so
        ' "harbourplumbing.example/contact.html" becomes "harbourplumbing". A keyword such as
        ' "plumber" has no dot and passes through whole.
        Return String.Join(" ", Sql(sSql).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString().Split("."c)(0)))
    End Function

    ''' <summary>
    ''' iPagesAsked is keywords × engines × pages. By Keyword gives 1 keyword ("home") × 2 engines ×
    ''' 2 pages = 4. By Keyword List gives 3 keywords of Sites × 3 engines × 1 page = 9. By Selected
    ''' Keywords gives 2 ticked keywords × 1 engine × 2 pages = 4. sUsed is empty for "home" because
    ''' that keyword is not in tblKeyword.
    ''' </summary>
    <Theory>
    <InlineData("Get Search Engine Result - By Keyword", "home", "Google & Bing", "2", 4, "brightsmiledental citybakery greenleafgardens harbourplumbing mapleleafmovers", "")>
    <InlineData("Get Search Engine Result - By Keyword List", "Sites", "Google & Yahoo & Bing", "1", 9, "brightsmiledental greenleafgardens harbourplumbing", "dentist landscaping plumber")>
    <InlineData("Get Search Engine Result - By Selected Keywords", "", "Yahoo", "2", 4, "greenleafgardens harbourplumbing", "landscaping plumber")>
    Public Sub SearchResultsAndTheirContactFormsShow(ByVal sCommand As String, ByVal sValue1 As String, ByVal sEngines As String, ByVal sPages As String, ByVal iPagesAsked As Integer, ByVal sFound As String, ByVal sUsed As String)
        FreshInstall()
        UseWebStandIn()
        AddRows(False)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = Open()
                      ' Sites is picked in every case. The By Selected Keywords case passes no
                      ' value of its own, and its expected keywords match the ticks of this list.
                      m.cmbKeywordList.SelectedItem = "Sites"
                      Dim asAsked As New List(Of String)
                      ' Every page the browser finishes is recorded by its URL. Comparing the
                      ' total with the distinct count catches a page that was loaded twice.
                      AddHandler m.wbGetSER.DocumentCompleted, Sub(s As Object, e As WebBrowserDocumentCompletedEventArgs) asAsked.Add(e.Url.ToString)
                      Go(m, sCommand, sValue1, sEngines, sPages)
                      ' The run ends by showing Done, which oAnswer collects; the assertions below
                      ' only make sense after that.
                      Assert.True(WaitFor(Function() oAnswer.Messages.Contains("Done"), 60))
                      ' Each keyword, engine and page is asked for once, each page by its own offset.
                      Assert.Equal(iPagesAsked, asAsked.Distinct().Count)
                      Assert.Equal(iPagesAsked, asAsked.Count)
                      Assert.Equal(sFound, Hosts("SELECT sUrl FROM tblFindContact WHERE sUsedStatus = 'Found' ORDER BY sUrl"))
                      ' Joining the results to their forms gives the same host list, so every
                      ' result kept as Found has a stored contact form.
                      Assert.Equal(sFound, Hosts("SELECT c.sUrl FROM tblFindContactForm f JOIN tblFindContact c ON c.iFindContactId = f.iFindContactId ORDER BY c.sUrl"))
                      ' The new row at the bottom of the grid is skipped; the grid must list the
                      ' same hosts in the same order as the database.
                      Assert.Equal(sFound, String.Join(" ", m.dgFindContact.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("sUrl").Value.ToString().Split("."c)(0))))
                      ' The label ends with a space, for example "5 Record(s) " when five hosts
                      ' were found.
                      Assert.Equal(sFound.Split(" "c).Length & " Record(s) ", m.lblRecordCountFindContact.Text)
                      Assert.Equal(sUsed, Hosts("SELECT sKeyword FROM tblKeyword WHERE sUsedStatus = 'Used' ORDER BY sKeyword"))
                      ' Picking the command offered the engines, and the keyword lists for its list.
                      Assert.Equal(5, m.cmbValue2FindContact.Items.Count)
                      ' Only the By Keyword List case passes Sites, and it expects exactly one
                      ' keyword list offered; the other commands offer none.
                      Assert.Equal(If(sValue1 = "Sites", 1, 0), m.cmbValue1FindContact.Items.Count)
                  End Using
              End Sub)
    End Sub

    ' Each form is stored with a submit type the fill form code compares and its fields mapped
    ' to message values; the forms of earlier runs go, the user's saved forms stay.
    <Fact>
    Public Sub FoundFormsKeepSubmitTypeAndFields()
        FreshInstall()
        UseWebStandIn()
        AddRows(True)
        Sql("INSERT INTO tblContactForm(iContactListId, sUrl) VALUES(1, 'saved.example/contact')")
        ' The AddRows results are set to New, so no row is Found before the search; the five
        ' expected forms then come only from this run.
        Sql("UPDATE tblFindContact SET sUsedStatus = 'New'")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = Open()
                      Go(m, "Get Search Engine Result - By Keyword", "home")
                      Assert.True(WaitFor(Function() oAnswer.Messages.Contains("Done"), 60))
                  End Using
              End Sub)
        ' Each site appears once, so the AddRows rows are not duplicated. The submit value goes
        ' with the type: the action path for By Form Action, nothing for By Form First (hence the
        ' trailing space), and the form's name for By Form Name.
        Assert.Equal("brightsmiledental.example/contact.html By Form Action /contact.html|citybakery.example/contact.html By Form First |greenleafgardens.example/contactus.html By Form Name quote|harbourplumbing.example/contact.html By Form Name enquiry|mapleleafmovers.example/contact.html By Form Name frmContact",
                     String.Join("|", Sql("SELECT c.sUrl || ' ' || sSubmitFormType || ' ' || sSubmitValue FROM tblFindContactForm f JOIN tblFindContact c ON c.iFindContactId = f.iFindContactId ORDER BY c.sUrl").Rows.Cast(Of DataRow)().Select(Function(r) r(0))))
        ' The harbourplumbing form now has four fields in page order instead of the three AddRows
        ' gave it, and phone maps to [phone] instead of NULL. So the form's earlier fields were
        ' replaced.
        Assert.Equal("name [name], email [email], phone [phone], message [message]", String.Join(", ", Sql("SELECT sFieldName || ' ' || sFieldValue FROM tblFindContactFormField WHERE iFindContactFormId = (SELECT iFindContactFormId FROM tblFindContactForm WHERE sUrl LIKE '%harbour%') ORDER BY iFindContactFormFieldId").Rows.Cast(Of DataRow)().Select(Function(r) r(0))))
        ' The form saved in tblContactForm before the run is still there afterwards.
        Assert.Equal(1, Sql("SELECT * FROM tblContactForm WHERE sUrl = 'saved.example/contact'").Rows.Count)
    End Sub

    ' No command; a keyword left empty searches nothing; a site without a contact form is dropped.
    <Theory>
    <InlineData("", "", "Empty Command")>
    <InlineData("Get Search Engine Result - By Keyword", "", "Done")>
    <InlineData("Get Search Engine Result - By Keyword", "plumber brisbane", "Done")>
    Public Sub NothingIsKeptWithoutAContactForm(ByVal sCommand As String, ByVal sKeyword As String, ByVal sMessage As String)
        FreshInstall()
        UseWebStandIn()
        AddRows(False)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = Open()
                      Go(m, sCommand, sKeyword)
                      ' No command ends in the message Empty Command. An empty keyword ends in
                      ' Done with nothing searched. "plumber brisbane" also ends in Done, but the
                      ' sites it returns have no contact form.
                      Assert.True(WaitFor(Function() oAnswer.Messages.Contains(sMessage), 60))
                      Assert.Equal("0 Record(s) ", m.lblRecordCountFindContact.Text)
                  End Using
              End Sub)
        ' In all three cases the results table is empty after the run.
        Assert.Equal(0, Sql("SELECT * FROM tblFindContact").Rows.Count)
    End Sub

    ' Sites that never answer: each page's time limit moves the run on and the rows are dropped.
    <Fact>
    Public Sub PageTimeLimitMovesTheRunOn()
        FreshInstall()
        UseWebStandIn()
        AddRows(True)
        Sql("UPDATE tblFindContact SET sUsedStatus = 'New'")
        ' Port 0 lets the system pick a free loopback port. The listener accepts connections but
        ' never answers them.
        Dim oSilent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oSilent.Start()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = Open()
                      ' Requests that use the default proxy now reach the silent listener, so no
                      ' page ever loads and only the time limit can end each one.
                      Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://" & oSilent.LocalEndpoint.ToString() & "/")
                      ' At 300 ms per page, the three result pages time out quickly.
                      m.tmrPageTimeLimitFindTarget.Interval = 300
                      Go(m, "Get Search Engine Result - By Keyword")
                      Assert.True(WaitFor(Function() oAnswer.Messages.Contains("Done")))
                      ' The status stops at Url 3 Of 3 on greenleafgardens, the third AddRows
                      ' result, so each URL was given its turn.
                      Assert.Equal("Status: Finding Contact Form - Url 3 Of 3 (greenleafgardens.example/contactus.html)", m.lblKeywordIndex.Text)
                  End Using
              End Sub)
        oSilent.Stop()
        UseWebStandIn()
        ' All three rows are dropped because no contact page ever answered.
        Assert.Equal(0, Sql("SELECT * FROM tblFindContact").Rows.Count)
    End Sub

    ''' <summary>
    ''' The command loads a Google search for "go" in the browser and stores nothing. The closing
    ''' WaitFor must stay false for the whole 2-unit wait, meaning no result row appears in that
    ''' time.
    ''' </summary>
    <Fact>
    Public Sub VerifyGoogleCaptchaShowsGoogleOnly()
        FreshInstall()
        UseWebStandIn()
        AddRows(False)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = Open()
                      Go(m, "Verify Google Captcha")
                      Assert.True(WaitFor(Function() m.wbGetSER.ReadyState = WebBrowserReadyState.Complete))
                      Assert.Equal("https://www.google.com.au/search?q=go", m.wbGetSER.Url.ToString)
                      Assert.False(WaitFor(Function() Sql("SELECT * FROM tblFindContact").Rows.Count > 0, 2))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub AddToUrlListMovesTheTickedResults()
        FreshInstall()
        UseWebStandIn()
        AddRows(True)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Go(Open(), "Add To 3. Url List", "Gardens")
                  End Using
              End Sub)
        ' Ordered by iContactId, citybakery comes before harbourplumbing, so citybakery was added
        ' first even though its result row is the second.
        Assert.Equal("citybakery harbourplumbing", Hosts("SELECT sUrl FROM tblContact WHERE iCategoryId = 1 AND iContactListId = (SELECT iContactListId FROM tblContactList WHERE sContactListName = 'Gardens' AND iCategoryId = 1) ORDER BY iContactId"))
    End Sub

    ' Commands joined by | run one after the other; the result is read from the database, the
    ' grid, the output box or the browser's log.
    <Theory>
    <InlineData("Delete Result - Selected", "", "SELECT sUrl FROM tblFindContact", "greenleafgardens.example/contactus.html")>
    <InlineData("List Result - By Keyword", "", "grid", "cake garden plumber")>
    <InlineData("Move Result To Contact List - All", "Found", "SELECT (SELECT count(*) FROM tblContact c JOIN tblContactList l ON l.iContactListId = c.iContactListId WHERE sContactListName = 'Found') || ' ' || (SELECT sSubmitValue || ' ' || sTestStatus FROM tblContactForm) || ' ' || (SELECT group_concat(sFieldValue) FROM tblContactFormField)", "3 enquiry New [name],[message],")>
    <InlineData("Move Result To Contact List - Selected", "Picked", "SELECT sUrl || ' ' || sKeyword || ' ' || sSearchEngine || ' ' || iPage FROM tblContact ORDER BY iContactId", "citybakery.example/contact.html cake Yahoo 2 harbourplumbing.example/contact.html plumber Google 1")>
    <InlineData("Send Result To Output - New|Send Result To Output - Add", "", "output", "citybakery.example/contact.html harbourplumbing.example/contact.html citybakery.example/contact.html harbourplumbing.example/contact.html")>
    <InlineData("Open In Browser - Base", "", "browser", "http://www.citybakery.example")>
    <InlineData("Open In Browser - Url", "", "browser", "http://citybakery.example/contact.html")>
    Public Sub ResultCommandsWork(ByVal sCommands As String, ByVal sValue1 As String, ByVal sRead As String, ByVal sExpected As String)
        FreshInstall()
        UseWebStandIn()
        AddRows(True)
        ' The browser cases expect the opened URL to be written to xdg-open.log in HOME. The old
        ' log is deleted first so that a previous run can't satisfy the wait.
        Dim sLog As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "xdg-open.log")
        If File.Exists(sLog) Then File.Delete(sLog)
        Dim sResult As String = Nothing
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = Open()
                      ' Row 0 becomes the current row that the Open In Browser commands act on;
                      ' both of those cases expect the citybakery URL from it.
                      m.dgFindContact.CurrentCell = m.dgFindContact.Rows(0).Cells("sUrl")
                      For Each sCommand As String In sCommands.Split("|"c)
                          ' A command may leave another tab selected, so the Find Contact tab is
                          ' picked again before each command in the chain.
                          m.tabApp.SelectedTab = m.abFindContact
                          m.cmbCommandFindContactCommand.SelectedItem = sCommand
                          m.cmbValue1FindContactCommand.Text = sValue1
                          m.btnGoFindContactCommand.PerformClick()
                      Next
                      ' After a Move command, the instruction label asks for a contact list.
                      If sCommands.StartsWith("Move") Then Assert.Equal("Select Contact List", m.lblInstructionFindContactCommand.Text)
                      ' List Result - By Keyword lists all three results, and their keywords read
                      ' "cake garden plumber".
                      If sRead = "grid" Then sResult = String.Join(" ", m.dgFindContact.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("sKeyword").Value))
                      ' New writes the two ticked URLs and Add appends them again, so four lines
                      ' come back, each with its own CRLF turned into a space.
                      If sRead = "output" Then sResult = m.txtOutputInput.Text.Replace(vbCrLf, " ").Trim()
                      ' The wait's result is not asserted; a missing log makes File.ReadAllText
                      ' fail after RunUi instead.
                      If sRead = "browser" Then WaitFor(Function() File.Exists(sLog))
                  End Using
              End Sub)
        ' Queries run after the window is gone, once all the chained commands have finished.
        If sRead.StartsWith("SELECT") Then sResult = String.Join(" ", Sql(sRead).Rows.Cast(Of DataRow)().Select(Function(r) r(0)))
        If sRead = "browser" Then sResult = File.ReadAllText(sLog).Trim()
        Assert.Equal(sExpected, sResult)
    End Sub

    ' Select All and a tick write bSelected; both Resize buttons switch the compact view.
    <Fact>
    Public Sub TicksAndResizeWork()
        FreshInstall()
        UseWebStandIn()
        AddRows(True)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = Open()
                      ' Select All writes bSelected on every row, so all three rows count,
                      ' including greenleafgardens.
                      m.chkAllFindContact.Checked = True
                      Assert.Equal(3, Sql("SELECT * FROM tblFindContact WHERE bSelected").Rows.Count)
                      m.dgFindContact.CurrentCell = m.dgFindContact.Rows(2).Cells("bSelected")
                      ' Unticking grid row 2 leaves harbourplumbing as the one unselected row, so
                      ' grid row 2 shows harbourplumbing.
                      m.dgFindContact.CurrentCell.Value = False
                      Assert.Equal("harbourplumbing.example/contact.html", Sql("SELECT sUrl FROM tblFindContact WHERE NOT bSelected").Rows(0)(0))
                      Dim iHeight As Integer = m.Height
                      m.btnResizeGetUrls.PerformClick()
                      ' The Find Contact Resize button shrinks the window by 300 and hides the
                      ' country edit button.
                      Assert.Equal(iHeight - 300, m.Height)
                      Assert.False(m.btnGoCountryEdit.Visible)
                      m.tabApp.SelectedTab = m.tabContactList
                      ' The Resize button on the contact list tab brings back both the height and
                      ' the button.
                      m.btnResize.PerformClick()
                      Assert.Equal(iHeight, m.Height)
                      Assert.True(m.btnGoCountryEdit.Visible)
                  End Using
              End Sub)
    End Sub
End Class
