Imports WindowsApplication1

' Message lists, title, settings lists (Exclude, Report with Import Keyword), log in
' automatically and data globally unique, links and ad: run from the main window after login.
Public Class SettingTests

    ' Logs in (remembered) and shows the Setting tab with the given page of its own tabs.
    Private Shared Function LogIn(Optional ByVal iPage As Integer = 0) As frmContactPro
        Dim m = LogInToMain("demo", True)
        m.tabApp.SelectedTab = m.tabSetting
        ' The tests use page 0 of TabControl2 for message lists, title and login options, and page
        ' 1 for the settings lists.
        m.TabControl2.SelectedIndex = iPage
        Return m
    End Function

    ' Types a command into its combo and presses its Go button, as a user does.
    Private Shared Sub Go(ByVal oCommand As ComboBox, ByVal sCommand As String, ByVal oGo As Button)
        oCommand.Text = sCommand
        oGo.PerformClick()
    End Sub

    ' A click on a control (a grid) as the mouse gives it.
    Private Shared Sub Click(ByVal oControl As Control)
        ' OnClick is protected, so it is invoked through reflection with empty EventArgs. This
        ' raises the grid's Click handlers, since a DataGridView has no PerformClick.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oControl, {EventArgs.Empty})
    End Sub

    Private Shared Function Names(ByVal sSql As String) As String
        ' Joins column 0 of every row with commas. No rows give "", and a Count query gives its
        ' number as text.
        Return String.Join(",", Sql(sSql).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()))
    End Function

    ''' <summary>
    ''' Category 1 Shoes gets keyword lists 1 Main and 2 Other.
    ''' </summary>
    Private Shared Sub AddCategoryWithTwoKeywordLists()
        Sql("INSERT INTO tblCountry(sCountry) VALUES('Canada')")
        Sql("INSERT INTO tblCategory(sCategory, iCountryId) VALUES('Shoes', 1)")
        Sql("INSERT INTO tblKeywordList(iCategoryId, sKeywordListName) VALUES(1, 'Main')")
        Sql("INSERT INTO tblKeywordList(iCategoryId, sKeywordListName) VALUES(1, 'Other')")
    End Sub

    <Fact>
    Public Sub MessageListsAreEditedAndTheSetOneFillsTheNextStart()
        FreshInstall()
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = LogIn()
                      For Each s In {"First Ann", "Second Bob"}
                          ' Each entry splits into a list name and a sender name, so "First Ann"
                          ' adds list First with name Ann.
                          m.cmbMessageList.Text = s.Split(" "c)(0)
                          m.txtNameMessage.Text = s.Split(" "c)(1)
                          Go(m.cmbCommandMessageList, "Add", m.btnGoMessageList)
                      Next
                      m.cmbMessageList.SelectedItem = "First"
                      Assert.Equal("Ann", m.txtNameMessage.Text)
                      ' Selecting First loaded Ann back, and adding First again is refused as
                      ' already available.
                      Go(m.cmbCommandMessageList, "Add", m.btnGoMessageList)
                      Assert.Contains("Message List is Already Available", oAnswer.Messages)
                      m.txtNameMessage.Text = "Anna"
                      Go(m.cmbCommandMessageList, "Update", m.btnGoMessageList)
                      ' Update changes only the selected list, giving First:Anna and Second:Bob.
                      Assert.Equal("First:Anna,Second:Bob", Names("SELECT sMessageListName || ':' || sName FROM tblMessageList"))
                      Go(m.cmbCommandMessageList, "Clear", m.btnGoMessageList)
                      Assert.Equal("", m.cmbMessageList.Text)
                      m.cmbMessageList.Text = "Second"
                      ' Refresh with a typed list name loads that list's fields again, so Bob
                      ' returns after Clear emptied the boxes.
                      Go(m.cmbCommandMessageList, "Refresh", m.btnGoMessageList)
                      Assert.Equal("Bob", m.txtNameMessage.Text)
                      ' Set Message makes Second the list shown at the next start. The second
                      ' RunUi checks this after First has been deleted.
                      m.btnSetMessage.PerformClick()
                      Go(m.cmbCommandMessageList, "Clear", m.btnGoMessageList)
                      m.cmbMessageList.Text = "First"
                      Go(m.cmbCommandMessageList, "Delete", m.btnGoMessageList)
                  End Using
              End Sub)
        Assert.Equal("Second:Bob", Names("SELECT sMessageListName || ':' || sName FROM tblMessageList"))
        ' The connection is closed between the two starts.
        mDb.cnDb.Close()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = LogIn()
                      Assert.Equal("Second", m.cmbMessageList.Text)
                      Assert.Equal("Bob", m.txtNameMessage.Text)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub TitleIsSavedAndShownInTheCaption()
        FreshInstall()
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = LogIn()
                      m.txtTitle.Text = "Joe's shop"
                      m.btnTitle.PerformClick()
                      ' The caption joins the product name and the title with two spaces on each
                      ' side of the bar, and the apostrophe is kept as typed.
                      Assert.Equal("ContactPro  |  Joe's shop", m.Text)
                  End Using
              End Sub)
        Assert.Equal("Joe's shop", Names("SELECT sValue FROM tblValue WHERE sGroup = 'Setting' AND sDesc = 'Title'"))
    End Sub

    <Fact>
    Public Sub ExcludeListIsEditedFromTheGrid()
        FreshInstall()
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = LogIn(1)
                      m.cmbSettingList.SelectedItem = "Exclude"
                      Go(m.cmbSettingOption, "Add", m.btnSettingOptionGo)
                      ' Add with an empty URL box is refused with a prompt.
                      Assert.Contains("Please Enter A Url", oAnswer.Messages)
                      For Each s In {"spam.example", "junk.example"}
                          m.cmbSettingOption1.Text = s
                          Go(m.cmbSettingOption, "Add", m.btnSettingOptionGo)
                      Next
                      ' The record-count label of this page ends with a space.
                      Assert.Equal("2 Record(s) ", m.lblRecordCountSettingOption.Text)
                      m.dgSettingOption.CurrentCell = m.dgSettingOption.Rows(0).Cells("sExclude")
                      ' The click loads the current row's value into the option box.
                      Click(m.dgSettingOption)
                      Assert.Equal("spam.example", m.cmbSettingOption1.Text)
                      m.cmbSettingOption1.Text = "trash.example"
                      Go(m.cmbSettingOption, "Update", m.btnSettingOptionGo)
                      m.dgSettingOption.CurrentCell = m.dgSettingOption.Rows(1).Cells("sExclude")
                      ' Row 1 holds junk.example, so Delete leaves only the updated trash.example.
                      Go(m.cmbSettingOption, "Delete", m.btnSettingOptionGo)
                      Go(m.cmbSettingOption, "Clear", m.btnSettingOptionGo)
                      Assert.Equal("", m.cmbSettingOption1.Text)
                      m.chkOnSettingList.Checked = True
                  End Using
              End Sub)
        Assert.Equal("trash.example", Names("SELECT sExclude FROM tblSettingExclude"))
        ' The checked Exclude On box is stored as -1.
        Assert.Equal("-1", Names("SELECT iValue FROM tblValue WHERE sGroup = 'Exclude' AND sDesc = 'On'"))
    End Sub

    <Fact>
    Public Sub ReportFormatIsWhatImportKeywordReads()
        FreshInstall()
        UseWebStandIn()
        AddCategoryWithTwoKeywordLists()
        Dim sFile As String = IO.Path.GetTempFileName()
        ' The file holds a header line and two tab-separated rows with the keyword, bid and
        ' volume.
        IO.File.WriteAllLines(sFile, {"Keyword" & vbTab & "Bid" & vbTab & "Volume", "red shoes" & vbTab & "2" & vbTab & "100", "blue shoes" & vbTab & "3" & vbTab & "50"})
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = LogIn(1)
                      m.cmbSettingList.SelectedItem = "Report"
                      Dim aoBox = {m.cmbSettingOption1, m.cmbSettingOption2, m.cmbSettingOption3, m.cmbSettingOption4, m.cmbSettingOption5}
                      ' Each string fills the five option boxes in order: a name and then four
                      ' numbers. The "x" in the first makes Add refuse it with the number message,
                      ' so only Other and Planner are stored.
                      For Each s In {"Other 1 0 x 1", "Other 1 0 2 1", "Planner 0 2 1 2"}
                          For i = 0 To 4
                              aoBox(i).Text = s.Split(" "c)(i)
                          Next
                          Go(m.cmbSettingOption, "Add", m.btnSettingOptionGo)
                      Next
                      Assert.Contains("Please Enter A Number In The Column Fields", oAnswer.Messages)
                      m.dgSettingOption.CurrentCell = m.dgSettingOption.Rows(0).Cells("sName")
                      Click(m.dgSettingOption)
                      ' Clicking row 0 loads Other's five values back into the boxes.
                      Assert.Equal("Other 1 0 2 1", String.Join(" ", aoBox.Select(Function(c) c.Text)))
                      m.cmbSettingOption1.Text = "Tool"
                      Go(m.cmbSettingOption, "Update", m.btnSettingOptionGo)
                      Assert.Equal("Tool,Planner", Names("SELECT sName FROM tblSettingReport"))
                      m.dgSettingOption.CurrentCell = m.dgSettingOption.Rows(0).Cells("sName")
                      ' Row 0 now holds Tool, so Delete leaves only Planner.
                      Go(m.cmbSettingOption, "Delete", m.btnSettingOptionGo)
                      Go(m.cmbSettingOption, "Clear", m.btnSettingOptionGo)
                      Assert.All(aoBox, Sub(c) Assert.Equal("", c.Text))
                      m.tabApp.SelectedTab = m.tabKeyword1
                      m.cmbKeywordList.SelectedItem = "Main"
                      m.cmbCommandKeywordCommand.Text = "Import Keyword"
                      m.cmbValue1KeywordCommand.Text = "Planner"
                      m.txtPathKeywordCommand.Text = sFile
                      ' Import Keyword reads sFile into list Main using the columns the Planner
                      ' report names.
                      m.btnGoKeywordCommand.PerformClick()
                  End Using
              End Sub)
        Assert.Equal("Planner", Names("SELECT sName FROM tblSettingReport"))
        ' Each row reads keyword, volume, bid: red shoes must get volume 100 and bid 2 from the
        ' file's Bid 2 and Volume 100.
        Assert.Equal("red shoes 100 2,blue shoes 50 3", Names("SELECT sKeyword || ' ' || iVolume || ' ' || iBid FROM tblKeyword"))
    End Sub

    <Theory>
    <InlineData(True, 1)>
    <InlineData(False, 2)>
    Public Sub DataGloballyUniqueRefusesAKeywordOfAnotherList(ByVal bGlobal As Boolean, ByVal iCount As Integer)
        FreshInstall()
        UseWebStandIn()
        AddCategoryWithTwoKeywordLists()
        ' red shoes already belongs to list Main (id 1).
        Sql("INSERT INTO tblKeyword(iCategoryId, iKeywordListId, sKeyword) VALUES(1, 1, 'red shoes')")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = LogIn()
                      m.chkDataGloballyUnique.Checked = bGlobal
                      m.tabApp.SelectedTab = m.tabKeyword1
                      m.cmbKeywordList.SelectedItem = "Other"
                      m.txtKeyword.Text = "red shoes"
                      Go(m.cmbCommandKeyword, "Add", m.btnGoKeyword)
                      ' With the box on, adding red shoes to Other is refused as already
                      ' available, leaving one keyword. With it off, Other gets it too, making
                      ' two.
                      Assert.Equal(bGlobal, oAnswer.Messages.Contains("Keyword is Already Available"))
                  End Using
              End Sub)
        Assert.Equal(iCount.ToString(), Names("SELECT Count(*) FROM tblKeyword"))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub LoginAutomaticallySkipsTheClickAtTheNextStart(ByVal bOn As Boolean)
        FreshInstall()
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      LogIn().chkLoginAutomatically.Checked = bOn
                  End Using
              End Sub)
        ' Toggling the box stores it at once, as -1 for on and 0 for off.
        Assert.Equal(If(bOn, "-1", "0"), Names("SELECT iValue FROM tblValue WHERE sGroup = 'Login' AND sDesc = 'LoginAutomatically'"))
        mDb.cnDb.Close()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim f As New frmLogin
                      f.Show()
                      ' At the next start, just showing the login form must open the main window
                      ' only when the option was on. WaitFor gets 3 as its second argument and
                      ' must return False when the option is off.
                      Assert.Equal(bOn, WaitFor(Function() OpenForm(Of frmContactPro)() IsNot Nothing, 3))
                  End Using
              End Sub)
    End Sub

    ' A Trial-Off account gets the help links, which open their pages in the default browser
    ' (stubs/bin/xdg-open records them); the ad panel shows the page the ad service names.
    <Fact>
    Public Sub HelpLinksOpenTheirPagesAndTheAdShows()
        ' The demooff account clicks two links, so the wait ends at two logged URLs.
        Dim asUrl = OpenedUrls("demooff", 2, Sub(m)
                                                 Assert.True(WaitFor(Function() m.wbAd.ReadyState = WebBrowserReadyState.Complete))
                                                 Assert.Equal("Keyword Manager", m.wbAd.Document.Title)
                                                 For Each oLink In {m.lnklblTutorial, m.lnklblAsk}
                                                     Assert.True(oLink.Visible)
                                                     ClickLink(oLink)
                                                 Next
                                             End Sub)
        ' In sorted order the Ask page comes first, though Tutorial was clicked first.
        Assert.Equal({"http://vendor.example/Redir/Keyword-Manager-Ask_Question", "http://vendor.example/Redir/Keyword-Manager-How_To_Use"}, asUrl)
    End Sub

    ' A Trial account's Upgrade button and Upgrade Account link open the register page for the
    ' user, whatever the Form Info page's URL box holds.
    <Fact>
    Public Sub UpgradeButtonAndLinkOpenTheRegisterPage()
        Dim asUrl = OpenedUrls("demo", 3, Sub(m)
                                              ' And evaluates both visibilities, and both must be
                                              ' True.
                                              Assert.True(m.btnUpgradeAccount.Visible And m.lnkUpgradeAccount.Visible)
                                              m.btnUpgradeAccount.PerformClick()
                                              ClickLink(m.lnkUpgradeAccount)
                                              ' A site typed into the Form Info URL box before the
                                              ' third click must not change the URL that is
                                              ' opened.
                                              m.cmbUrlFormInfo.Text = "harbourplumbing.example"
                                              m.btnUpgradeAccount.PerformClick()
                                          End Sub)
        ' All three openings must give the same register URL with UserName=demo.
        Assert.All(asUrl, Sub(s) Assert.Equal("http://vendor.example/Redir/Keyword-Manager-Register_New_Account/?UserName=demo", s))
    End Sub

    ' The addresses handed to the default browser (stubs/bin/xdg-open records them) while oClicks
    ' runs on the main window of sUserName, sorted: each opening runs on its own, so the log's
    ' order is not the clicks'.
    Private Shared Function OpenedUrls(ByVal sUserName As String, ByVal iCount As Integer, ByVal oClicks As Action(Of frmContactPro)) As String()
        Dim sLog As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "xdg-open.log")
        ' Deleting the log first makes only this test's openings count.
        IO.File.Delete(sLog)
        FreshInstall()
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      oClicks(LogInToMain(sUserName))
                  End Using
              End Sub)
        ' The log may be written after RunUi returns, so the wait holds until it has exactly
        ' iCount lines.
        Assert.True(WaitFor(Function() IO.File.Exists(sLog) AndAlso IO.File.ReadAllLines(sLog).Length = iCount))
        Return IO.File.ReadAllLines(sLog).OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared Sub ClickLink(ByVal oLink As LinkLabel)
        ' OnLinkClicked is protected, so it is invoked with the label's first link. LinkClicked
        ' handlers then run as they would on a mouse click.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oLink, {New LinkLabelLinkClickedEventArgs(oLink.Links(0))})
    End Sub
End Class
