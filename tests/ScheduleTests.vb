Imports System.IO
Imports WindowsApplication1

' Schedule settings, a scheduled run (page time limit, statistics, repeat, trial count), the
' schedule list, contact list to result list.
Public Class ScheduleTests

    ''' <summary>
    ''' Each line read from this file holds POST, the URL and the form body, separated by tabs, as
    ''' the regexes below match.
    ''' </summary>
    Private Shared ReadOnly sPostsFile As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".local", "state", "contactpro", "web-posts.txt")

    Private Shared Function Posts() As String()
        ' A missing file means nothing was posted, so an empty array is returned instead of
        ' letting ReadAllLines fail.
        Return If(File.Exists(sPostsFile), File.ReadAllLines(sPostsFile), New String() {})
    End Function

    ' The list "Leads" (scheduled) holds three stored forms: the harbour's (submitted as sHarbourType
    ' says), the bakery's first form and, with another test status, the garden's.
    Private Shared Sub SetUp(Optional ByVal sHarbourType As String = "Submit By Form - Name", Optional ByVal sHarbourValue As String = "enquiry")
        FreshInstall()
        UseWebStandIn()
        ' Deleting the log first makes Posts see only this test's submissions.
        File.Delete(sPostsFile)
        ' The ids that follow are country 1, category 1, contact lists 1 Leads and 2 Other, and
        ' message list 1 Hello. The update then selects Hello and Leads for the schedule.
        Sql("INSERT INTO tblCountry(sCountry) VALUES('Canada')")
        Sql("INSERT INTO tblCategory(sCategory, iCountryId) VALUES('Trades', 1)")
        Sql("INSERT INTO tblContactList(iCategoryId, sContactListName) VALUES(1, 'Leads'), (1, 'Other')")
        Sql("INSERT INTO tblMessageList(iCategoryId, sMessageListName, sName, sMessage) VALUES(1, 'Hello', 'Ann', 'Hi there')")
        Sql("UPDATE tblValue SET iValue = 1 WHERE sDesc IN ('MessageListId', 'ContactListId')")
        ' Status New limits a run to forms whose test status is New, so the garden form (Success)
        ' is never submitted and a run posts two forms.
        Sql("UPDATE tblValue SET sValue = 'New' WHERE sCategory = 'Schedule' AND sDesc = 'Status'")
        Sql("INSERT INTO tblContactForm(iContactListId, sUrl, sSubmitFormType, sSubmitValue, sTestStatus) VALUES" &
            "(1, 'http://harbourplumbing.example/contact.html', '" & sHarbourType & "', '" & sHarbourValue & "', 'New')," &
            "(1, 'http://citybakery.example/contact.html', 'Submit By Form - First', '', 'New')," &
            "(1, 'http://greenleafgardens.example/contactus.html', 'Submit By Form - Name', 'quote', 'Success')")
        ' The harbour form (1) and the bakery form (2) take [name] and [message] placeholders,
        ' which the posts show filled from Hello as Ann and Hi there.
        Sql("INSERT INTO tblContactFormField(iContactFormId, sFieldName, sFieldValue) VALUES(1, 'name', '[name]'), (1, 'message', '[message]'), (2, 'fullname', '[name]')")
    End Sub

    ' Logs in and opens the Schedule tab (a button on a hidden tab takes no click).
    Private Shared Function OpenMain() As frmContactPro
        Dim m = LogInToMain()
        m.tabApp.SelectedTab = m.tabListSchedule
        Return m
    End Function

    ' The stored trial count (Account/Setting/Count: Base64 of "key-N-...", the count at N+2).
    Private Shared Property TrialCount As Long
        Get
            ' For example, the setter writes "k-1-0-4999". Split on '-' gives k, 1, 0, 4999; a(1)
            ' is 1, so the count is read from index 3, which holds 4999.
            Dim a = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Sql("SELECT sValue FROM tblValue WHERE sDesc = 'Count'").Rows(0)(0))).Split("-"c)
            Return CLng(a(CInt(a(1)) + 2))
        End Get
        Set(ByVal iValue As Long)
            ' The prefix always has N = 1, so the getter reads the value back from index 3.
            Sql("UPDATE tblValue SET sValue = '" & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("k-1-0-" & iValue)) & "' WHERE sDesc = 'Count'")
        End Set
    End Property

    <Fact>
    Public Sub SetStoresTheSettingsAndResetAllTimeClearsTheTotal()
        SetUp()
        Sql("UPDATE tblValue SET iValue = 7 WHERE sDesc = 'TotalSubmit'")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenMain()
                      ' Leads is shown because SetUp set ContactListId to 1, and the label shows
                      ' the TotalSubmit of 7.
                      Assert.Equal("Leads", m.cmbContactListSchedule.Text)
                      Assert.Equal("7", m.lblTotalScheduleAllTime.Text)
                      m.chkOnSchedule.Checked = True
                      m.cmbContactListSchedule.Text = "Other"
                      m.cmbValue1ScheduleList.Text = "15"
                      m.cmbStatusSchedule.Text = "Success"
                      m.btnAddSelected.PerformClick()
                      ' Reset All Time zeroes the total and restarts the all-time start date
                      ' today.
                      m.btnResetScheduleAllTime.PerformClick()
                      Assert.Equal("0", m.lblTotalScheduleAllTime.Text)
                      Assert.Equal(Now.Date, Date.Parse(m.lblStartScheduleAllTime.Text).Date)
                  End Using
              End Sub)
        ' Ordered by sDesc descending, the three schedule settings must hold -1 for the checked On
        ' Schedule box (VB's True), the 15 typed into Value 1, and 2, the id of list Other.
        Assert.Equal({-1L, 15L, 2L}, Sql("SELECT iValue FROM tblValue WHERE sCategory = 'Schedule' AND sGroup = 'Setting' AND sDesc <> 'Status' ORDER BY sDesc DESC").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))))
        Assert.Equal("Success", Sql("SELECT sValue FROM tblValue WHERE sDesc = 'Status'").Rows(0)(0))
        Assert.Equal(0L, Sql("SELECT iValue FROM tblValue WHERE sDesc = 'TotalSubmit'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub StartSubmitsEveryFormOfTheListWithTheStatusAndCountsEach()
        SetUp()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenMain()
                      Dim iCount As Long = TrialCount
                      m.btnAddAll.PerformClick()
                      ' Only the two New forms of Leads are submitted, so the run ends at 2 Of 2
                      ' on the bakery. Each submission adds one to the trial count.
                      Assert.True(WaitFor(Function() m.lblTotalSchedule.Text = "2"))
                      Assert.Equal("2 Of 2", m.lblIndexSchedule.Text)
                      Assert.Equal("http://citybakery.example/contact.html", m.lblCurrentUrlSchedule.Text)
                      Assert.Equal("2", m.lblTotalScheduleAllTime.Text)
                      Assert.Equal("1", m.lblCycle.Text)
                      Assert.Equal(iCount + 2, TrialCount)
                  End Using
              End Sub)
        Dim asPosts = Posts()
        Assert.Equal(2, asPosts.Length)
        ' The harbour post carries the message form-encoded: spaces become + and each CRLF becomes
        ' %0D%0A. Two line breaks and text starting "Sent with" follow the message.
        Assert.Matches("POST\thttp://harbourplumbing.example/contact.html\tname=Ann&.*message=Hi\+there%0D%0A%0D%0ASent\+with", asPosts(0))
        ' The bakery post goes to thanks.html, not to the contact page's own URL.
        Assert.Matches("POST\thttp://citybakery.example/thanks.html\tfullname=Ann&", asPosts(1))
        Assert.Equal(2L, Sql("SELECT iValue FROM tblValue WHERE sDesc = 'TotalSubmit'").Rows(0)(0))
        ' Both submitted forms are marked Success with a start date.
        Assert.Equal(2L, Sql("SELECT Count(*) FROM tblContactForm WHERE sUsedStatus = 'Success' AND oStartDate IS NOT NULL").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub TheRepeatStartsTheRunAgainWhileTheScheduleIsOnAndResetClearsTheRun()
        SetUp()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenMain()
                      m.chkOnSchedule.Checked = True
                      m.cmbValue1ScheduleList.Text = "1"
                      m.btnAddSelected.PerformClick()
                      m.btnAddAll.PerformClick()
                      Assert.True(WaitFor(Function() m.lblTotalSchedule.Text = "2"))
                      Assert.True(m.tmrRepeatSchedule.Enabled)
                      ' A Value 1 of 1 gives the repeat timer 60000 ms. The test cuts the interval
                      ' to 100 ms so the second cycle comes within WaitFor.
                      Assert.Equal(60000, m.tmrRepeatSchedule.Interval)
                      m.tmrRepeatSchedule.Interval = 100
                      Assert.True(WaitFor(Function() m.lblTotalSchedule.Text = "4"))
                      Assert.Equal("2", m.lblCycle.Text)
                      m.chkOnSchedule.Checked = False
                      m.tmrRepeatSchedule.Interval = 100
                      ' With On Schedule off, the next tick stops the timer instead of starting a
                      ' third cycle, so the cycle stays at 2.
                      Assert.True(WaitFor(Function() Not m.tmrRepeatSchedule.Enabled))
                      Assert.Equal("2", m.lblCycle.Text)
                      m.btnResetSchedule.PerformClick()
                      ' Reset puts the cycle, total, index and start labels back to "-".
                      Assert.Equal({"-", "-", "-", "-"}, {m.lblCycle.Text, m.lblTotalSchedule.Text, m.lblIndexSchedule.Text, m.lblStartSchedule.Text})
                  End Using
              End Sub)
        ' Two cycles of two forms each gave four posts.
        Assert.Equal(4, Posts().Length)
    End Sub

    <Fact>
    Public Sub APageThatNeverConfirmsMovesTheRunOn()
        ' The harbour's stored button value is its hidden field's: the click sends nothing.
        SetUp("Submit By Button - Name", "website")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenMain()
                      ' A 500 ms page limit lets the run give up quickly on the harbour page,
                      ' which never confirms. The run then submits the bakery and counts one.
                      m.tmrPageTimeLimitSchedule.Interval = 500
                      m.btnAddAll.PerformClick()
                      Assert.True(WaitFor(Function() m.lblTotalSchedule.Text = "1"))
                      Assert.Equal("2 Of 2", m.lblIndexSchedule.Text)
                  End Using
              End Sub)
        Assert.Single(Posts(), Function(s) s.Contains("citybakery.example"))
    End Sub

    <Fact>
    Public Sub PastTheTrialLimitAScheduledSubmissionIsRefused()
        SetUp()
        ' At 4999, the harbour submission brings the count to 5000, and the bakery submission is
        ' then refused with the account limit message.
        TrialCount = 4999
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenMain()
                      m.btnAddAll.PerformClick()
                      Assert.True(WaitFor(Function() oAnswer.Messages.Contains("You Have Reached Your Account Limit")))
                      Assert.Equal("1", m.lblTotalSchedule.Text)
                  End Using
              End Sub)
        Assert.Single(Posts(), Function(s) s.Contains("harbourplumbing.example"))
        Assert.Equal(5000L, TrialCount)
    End Sub

    <Fact>
    Public Sub RefreshListsTheScheduledFormsAndAContactListShowsItsForms()
        SetUp()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenMain()
                      ' Moving the garden form to list Other leaves two forms in Leads, and
                      ' Refresh reports two records.
                      Sql("UPDATE tblContactForm SET iContactListId = 2 WHERE iContactFormId = 3")
                      m.cmbCommandScheduleList.Text = "Refresh"
                      m.btnGoScheduleList.PerformClick()
                      Assert.Equal("2 Record(s)", m.lblRecordCountScheduleList.Text)
                      ' WaitFor gets 2 as its second argument here. The failure text shows the
                      ' grid's actual row count.
                      Assert.True(WaitFor(Function() m.dgListSchedule.Rows.Count = 3, 2), "rows: " & m.dgListSchedule.Rows.Count)
                      m.cmbContactListSchedule.SelectedItem = "Other"
                      ' Choosing Other in the contact-list combo fills the result list with the
                      ' URL of its only form.
                      Assert.Equal({"http://greenleafgardens.example/contactus.html"}, m.lstResultList.Items.Cast(Of String))
                  End Using
              End Sub)
    End Sub
End Class
