Imports System.IO
Imports WindowsApplication1

' The fill form, the page's context menu, the trial count: the Fill Form tab of the main
' window on stored forms of the sample sites, each post read back from the web stand-in.
Public Class FillFormTests

    Private Const HARBOUR As String = "http://www.harbourplumbing.example/contact.html"
    Private Const BAKERY As String = "http://www.citybakery.example/contact.html"
    Private Const MOVERS As String = "http://www.mapleleafmovers.example/contact.html"
    ''' <summary>
    ''' Compared exactly against the texts the MessageBoxAnswerer records when a trial account is
    ''' refused.
    ''' </summary>
    Private Const LIMIT_MESSAGE As String = "You Have Reached Your Account Limit"

    ' A contact list "Sydney" in the only category, and the message list forms are filled with.
    Private Shared Sub SetUp()
        FreshInstall()
        UseWebStandIn()
        ' The id 1 used below for country, category, list and message list relies on these tables
        ' starting empty after FreshInstall.
        Sql("INSERT INTO tblCountry(sCountry) VALUES('Australia')")
        Sql("INSERT INTO tblCategory(sCategory, iCountryId) VALUES('Trades', 1)")
        Sql("INSERT INTO tblContactList(iCategoryId, sContactListName) VALUES(1, 'Sydney')")
        Sql("INSERT INTO tblMessageList(iCategoryId, sMessageListName, sName, sEmail, sMessage) VALUES(1, 'Hello', 'Ann Lee', 'ann@example.com', 'Please call me')")
        ' Points the stored message list setting at list 1, whose name, email and message fill the
        ' [name], [email] and [message] fields.
        Sql("UPDATE tblValue SET iValue = 1 WHERE sCategory = 'Message' AND sDesc = 'MessageListId'")
        ' Removing the post log makes every test count posts from zero.
        File.Delete(PostsFile)
    End Sub

    ' A stored form of the list, its fields given as "field=alias".
    Private Shared Sub AddForm(ByVal sUrl As String, ByVal sType As String, ByVal sValue As String, ByVal ParamArray asField() As String)
        ' Every form goes to contact list 1 with status 'New'. Values are pasted into the SQL as
        ' is, so none may hold a single quote.
        Sql("INSERT INTO tblContactForm(iContactListId, sUrl, sSubmitFormType, sSubmitValue, sTestStatus) VALUES(1, '" & sUrl & "', '" & sType & "', '" & sValue & "', 'New')")
        For Each sField As String In asField
            ' MAX(iContactFormId) ties each field to the form inserted just above.
            ' 'message=[message]' splits into name 'message' and value '[message]'.
            Sql("INSERT INTO tblContactFormField(iContactFormId, sFieldName, sFieldValue) SELECT MAX(iContactFormId), '" & sField.Split("="c)(0) & "', '" & sField.Split("="c)(1) & "' FROM tblContactForm")
        Next
    End Sub

    Private Shared ReadOnly Property PostsFile As String
        Get
            Return Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".local", "state", "contactpro", "web-posts.txt")
        End Get
    End Property

    ' The form posts the sample sites recorded, fields decoded.
    Private Shared Function Posts() As String()
        ' No log yet means no posts, so WaitFor on Posts().Length can poll before the first
        ' submission.
        If Not File.Exists(PostsFile) Then Return {}
        ' '+' becomes a space before unescaping, so 'Ann+Lee' reads 'Ann Lee' while an encoded %2B
        ' still decodes to '+'. CRLFs inside a post stay encoded until this step.
        Return File.ReadAllLines(PostsFile).Select(Function(s) Uri.UnescapeDataString(s.Replace("+", " "))).ToArray()
    End Function

    ' Logs in, picks the list "Sydney" and shows the Fill Form tab.
    Private Shared Function OpenFillForm(Optional ByVal sUserName As String = "demo") As frmContactPro
        Dim m = LogInToMain(sUserName)
        m.cmbContactListName.SelectedItem = "Sydney"
        m.tabApp.SelectTab("tabFillForm")
        Return m
    End Function

    ''' <summary>
    ''' Go acts on whatever text the command box holds when clicked, so tests that need values set
    ''' the value boxes first and then click.
    ''' </summary>
    Private Shared Sub RunCommand(ByVal m As frmContactPro, ByVal sCommand As String)
        m.cmbCommandFillFormCommand.Text = sCommand
        m.btnGoFillFormCommand.PerformClick()
    End Sub

    Private Shared Function PageLoaded(ByVal m As frmContactPro) As Boolean
        ' True once the browser reports Complete; tests use it to wait for the page a command
        ' loads or a submission leads to.
        Return WaitFor(Function() m.wbFillForm.ReadyState = WebBrowserReadyState.Complete)
    End Function

    ''' <summary>
    ''' Each row gives the page, the stored submit type and value, the field mapped to [message],
    ''' and text the post must contain. The bakery's empty value with 'First' posts to thanks.html.
    ''' </summary>
    <Theory>
    <InlineData(HARBOUR, "Submit By Form - Name", "enquiry", "message", "www.harbourplumbing.example/contact.html")>
    <InlineData(BAKERY, "Submit By Form - First", "", "comments", "www.citybakery.example/thanks.html")>
    <InlineData("http://www.greenleafgardens.example/contactus.html", "Submit By Form - Action", "SendMessage", "your_message", "/sendmessage.php")>
    <InlineData("http://www.brightsmiledental.example/contact.html", "Submit By Button - Name", "book", "note", "action=Book Appointment")>
    Public Sub TestFillsTheStoredFieldsAndSubmitsByTheStoredType(ByVal sUrl As String, ByVal sType As String, ByVal sValue As String, ByVal sMessageField As String, ByVal sPosted As String)
        SetUp()
        AddForm(sUrl, sType, sValue, sMessageField & "=[message]")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenFillForm()
                      RunCommand(m, "Test")
                      Assert.True(WaitFor(Function() Posts().Length = 1))
                      Assert.Contains(sPosted, Posts()(0))
                      ' The message reaches the site with two CRLFs and gsPoweredBy appended after
                      ' 'Please call me'.
                      Assert.Contains(sMessageField & "=Please call me" & vbCrLf & vbCrLf & modCommon.gsPoweredBy, Posts()(0))
                      ' The page the post leads to must also finish loading before the form is
                      ' left.
                      Assert.True(PageLoaded(m))
                  End Using
              End Sub)
    End Sub

    ''' <summary>
    ''' Each submit type is given a value the page lacks, or for 'First' a page with no form. The
    ''' expected status is matched exactly, leading space included.
    ''' </summary>
    <Theory>
    <InlineData(HARBOUR, "Submit By Form - Name", " Form Name Not Found")>
    <InlineData(HARBOUR, "Submit By Form - Action", " Form Action Not Found")>
    <InlineData(HARBOUR, "Submit By Button - Name", "Submit Button Name Not Found")>
    <InlineData("http://www.harbourplumbing.example/index.html", "Submit By Form - First", " First Form Not Found")>
    Public Sub TestTellsWhatItCouldNotSubmit(ByVal sUrl As String, ByVal sType As String, ByVal sStatus As String)
        SetUp()
        AddForm(sUrl, sType, "nothing-like-it", "name=[name]")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenFillForm()
                      RunCommand(m, "Test")
                      Assert.True(WaitFor(Function() m.lblStatusFillForm.Text = sStatus))
                      Assert.Empty(Posts())
                  End Using
              End Sub)
    End Sub

    ' A field mapped to [click] is clicked and sends its own value.
    <Fact>
    Public Sub ClickedFieldSendsItsOwnValue()
        SetUp()
        ' newpatient_yes maps to [click], so the radio is clicked and the post carries its own
        ' value 'yes' under name newpatient, not text from the message list.
        AddForm("http://www.brightsmiledental.example/contact.html", "Submit By Button - Name", "book", "newpatient_yes=[click]")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenFillForm()
                      RunCommand(m, "Test")
                      Assert.True(WaitFor(Function() Posts().Length = 1))
                      Assert.Contains("newpatient=yes", Posts()(0))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub DoNotSubmitFillsThenFillFormRefillsAndSubmitFormSendsAndStoresTheValue()
        SetUp()
        AddForm(HARBOUR, "Submit By Form - Name", "enquiry", "name=[name]", "email=[email]")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenFillForm()
                      ' This command fills the mapped fields but sends nothing, as the empty post
                      ' log checked below confirms.
                      RunCommand(m, "Test - Do Not Submit Form")
                      Assert.True(PageLoaded(m))
                      Dim oName = m.wbFillForm.Document.GetElementById("name")
                      Assert.Equal("Ann Lee", oName.GetAttribute("value"))
                      oName.SetAttribute("value", "typed over")
                      ' Fill Form puts the mapped value back over the typed text, still without
                      ' posting.
                      RunCommand(m, "Fill Form")
                      Assert.Equal("Ann Lee", oName.GetAttribute("value"))
                      Assert.Empty(Posts())

                      ' Setting the command text without clicking is enough for the first value
                      ' box to show the form's stored submit type.
                      m.cmbCommandFillFormCommand.Text = "Submit Form"
                      Assert.Equal("Submit By Form - Name", m.cmbValue1FillFormCommand.Text)
                      m.cmbValue1FillFormCommand.Text = "By Submit Button Name"
                      m.cmbValue2FillFormCommand.Text = "Send"
                      m.btnGoFillFormCommand.PerformClick()
                      Assert.True(WaitFor(Function() Posts().Length = 1))
                      ' The post carries every field of the page in order, with unmapped ones
                      ' empty, and ends with the Send button's name and value.
                      Assert.Contains("name=Ann Lee&email=ann@example.com&phone=&message=&source=website&send=Send", Posts()(0))
                      ' Submitting this way replaces the stored submit value 'enquiry' with
                      ' 'Send'.
                      Assert.Equal("Send", Sql("SELECT sSubmitValue FROM tblContactForm").Rows(0)(0))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub UpdateStatusStoresItAndAutoNextTestsTheNextForm()
        SetUp()
        AddForm(HARBOUR, "Submit By Form - Name", "enquiry", "name=[name]")
        AddForm(BAKERY, "By Form First", "", "fullname=[name]")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenFillForm()
                      m.btnMoveNextFillForm.PerformClick()
                      Assert.Equal(BAKERY, m.lblUrlFillForm.Text)
                      m.btnMovePreviousFillForm.PerformClick()
                      Assert.Equal("Record 1 of 2", m.lblRecordCountFillForm.Text)

                      m.chkAutoNext.Checked = True
                      m.cmbCommandFillFormCommand.Text = "Update Status"
                      m.cmbValue1FillFormCommand.Text = "Error - Captcha"
                      m.btnGoFillFormCommand.PerformClick()
                      ' Update Status writes the chosen status into both the test status and the
                      ' used status of the current form.
                      Dim oRow = Sql("SELECT sTestStatus, sUsedStatus FROM tblContactForm WHERE sUrl = '" & HARBOUR & "'").Rows(0)
                      Assert.Equal({"Error - Captcha", "Error - Captcha"}, oRow.ItemArray)
                      ' With Auto Next checked, the update moves to record 2 and tests it at once,
                      ' without another Go.
                      Assert.Equal("Record 2 of 2", m.lblRecordCountFillForm.Text)
                      Assert.True(WaitFor(Function() Posts().Length = 1))
                      ' A post log line is the target page, a tab, then the fields. The bakery's
                      ' 'First' form posts to thanks.html with fullname taken from the message
                      ' list.
                      Assert.Contains("thanks.html" & vbTab & "fullname=Ann Lee", Posts()(0))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub GoToTabsAndOpenUrlInBrowser()
        SetUp()
        AddForm(HARBOUR, "Submit By Form - Name", "enquiry")
        ' Open Url In Browser must leave the form's URL in this xdg-open.log under HOME.
        Dim sLog As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "xdg-open.log")
        File.Delete(sLog)
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenFillForm()
                      RunCommand(m, "Go To Form Tab")
                      ' Go To Form Tab switches to the contact list tab and, inside it, to the
                      ' form info page.
                      Assert.Same(m.tabContactList, m.tabApp.SelectedTab)
                      Assert.Same(m.tabFormInfo, m.tabContact.SelectedTab)
                      ' Each Go To command leaves the Fill Form tab, so it is shown again before
                      ' the next command.
                      m.tabApp.SelectTab("tabFillForm")
                      RunCommand(m, "Go To Contact List Tab")
                      Assert.Same(m.tabList, m.tabContact.SelectedTab)
                      m.tabApp.SelectTab("tabFillForm")
                      RunCommand(m, "Open Url In Browser")
                      Assert.True(WaitFor(Function() File.Exists(sLog) AndAlso File.ReadAllText(sLog).Contains(HARBOUR)))
                  End Using
              End Sub)
    End Sub

    ' Picks the page's first field (txtName, named ctl00$Name) in the field list, as a user does.
    Private Shared Function OpenMoversPicked() As frmContactPro
        Dim m = OpenFillForm()
        RunCommand(m, "Test - Do Not Submit Form")
        Assert.True(PageLoaded(m))
        ' The field list is the first ListBox hosted inside the browser control; index 0 is the
        ' page's first field.
        m.wbFillForm.Controls.OfType(Of ListBox)().First().SelectedIndex = 0
        Return m
    End Function

    ''' <summary>
    ''' Items named ById store the id txtName, and the others store the name ctl00$Name. Each stores
    ''' a token such as [city], or the literal No or H; Radio and Button both store [click].
    ''' </summary>
    <Theory>
    <InlineData("AddNameByIdToolStripMenuItem", "txtName", "[name]")>
    <InlineData("AddLastNameByIdToolStripMenuItem", "txtName", "[last_name]")>
    <InlineData("AddCompanyByIdToolStripMenuItem", "txtName", "[company]")>
    <InlineData("AddPhoneByIdToolStripMenuItem", "txtName", "[phone]")>
    <InlineData("AddEmailByIdToolStripMenuItem", "txtName", "[email]")>
    <InlineData("AddAddressByIdToolStripMenuItem", "txtName", "[address]")>
    <InlineData("AddCityByIdToolStripMenuItem", "txtName", "[city]")>
    <InlineData("AddZipByIdToolStripMenuItem", "txtName", "[zip]")>
    <InlineData("AddStateByIdToolStripMenuItem", "txtName", "[state]")>
    <InlineData("AddCountryByIdToolStripMenuItem", "txtName", "[country]")>
    <InlineData("AddSubjectByIdToolStripMenuItem", "txtName", "[subject]")>
    <InlineData("AddUrlByIdToolStripMenuItem", "txtName", "[url]")>
    <InlineData("AddMessageByIdToolStripMenuItem", "txtName", "[message]")>
    <InlineData("AddRadioByIdToolStripMenuItem", "txtName", "[click]")>
    <InlineData("AddButtonByIdToolStripMenuItem", "txtName", "[click]")>
    <InlineData("AddNoByIdToolStripMenuItem", "txtName", "No")>
    <InlineData("AddCityToolStripMenuItem", "ctl00$Name", "[city]")>
    <InlineData("AddMessageToolStripMenuItem", "ctl00$Name", "[message]")>
    <InlineData("HToolStripMenuItem", "ctl00$Name", "H")>
    Public Sub ContextMenuItemMapsThePickedField(ByVal sItem As String, ByVal sFieldName As String, ByVal sValue As String)
        SetUp()
        AddForm(MOVERS, "By Form First", "")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenMoversPicked()
                      ' The item is looked up by name as a non-public instance property, so each
                      ' InlineData name must match the menu item exactly.
                      CType(GetType(frmContactPro).GetProperty(sItem, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m), ToolStripMenuItem).PerformClick()
                      Dim dt = Sql("SELECT sFieldName, sFieldValue FROM tblContactFormField WHERE iContactFormId = 1")
                      ' One click must store exactly one field row for form 1, and the form's
                      ' field grid must show that one row.
                      Assert.Equal({sFieldName, sValue}, dt.Rows.Cast(Of DataRow).Single().ItemArray)
                      Assert.Equal(1, CType(m.dgFieldFormInfo.DataSource, DataTable).Rows.Count)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub MappedFieldsAreFilledAndSentAndAMappedNameIsUpdated()
        SetUp()
        AddForm(MOVERS, "By Form First", "")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenMoversPicked()
                      Dim lstFields = m.wbFillForm.Controls.OfType(Of ListBox)().First()
                      ' Index 0 (txtName) is mapped by id to [name]; index 2 then gets the custom
                      ' value '2'.
                      m.AddNameByIdToolStripMenuItem.PerformClick()
                      lstFields.SelectedIndex = 2
                      m.cmbCommandFillFormCommand.Text = "Input Custom Value"
                      m.cmbValue1FillFormCommand.Text = "2"
                      m.btnGoFillFormCommand.PerformClick()
                      lstFields.SelectedIndex = 3
                      ' Index 3 is mapped to [city] and then to [message]. The count of 3 rows
                      ' shows the second mapping replaced the first instead of adding a row.
                      m.AddCityToolStripMenuItem.PerformClick()
                      m.AddMessageToolStripMenuItem.PerformClick()
                      Assert.Equal(3, Sql("SELECT * FROM tblContactFormField").Rows.Count)

                      RunCommand(m, "Fill Form")
                      RunCommand(m, "Submit Form")
                      Assert.True(WaitFor(Function() Posts().Length = 1))
                      ' Though mapped by id, txtName is sent under its name ctl00$Name. The
                      ' unmapped Email goes empty, Date carries 2, and Details carries the
                      ' message, not the city.
                      Assert.Contains("ctl00$Name=Ann Lee&ctl00$Email=&ctl00$Date=2&ctl00$Details=Please call me", Posts()(0))
                  End Using
              End Sub)
    End Sub

    Private Shared ReadOnly oCountField As Reflection.FieldInfo = GetType(frmContactPro).GetField("iCountAccount", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

    ' The stored count is written with the program's own encoding; each account tries two
    ' submissions; the count the program reads back afterwards is checked.
    <Theory>
    <InlineData("demo", 4999, 1, 5000)>
    <InlineData("demo", 5000, 0, 5000)>
    <InlineData("demooff", 5000, 2, 5000)>
    Public Sub EachTrialSubmissionCountsAndPastTheLimitIsRefused(ByVal sUserName As String, ByVal iStored As Long, ByVal iPosts As Integer, ByVal iStoredAfter As Long)
        SetUp()
        AddForm(HARBOUR, "Submit By Form - Name", "enquiry", "name=[name]")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim m = OpenFillForm(sUserName)
                      oCountField.SetValue(m, iStored)
                      ' The count is set in memory only so App_Account_Process_GenerateString
                      ' encodes it. The encoded text is stored, and closing and logging in again
                      ' makes the program load it from the database.
                      Sql("UPDATE tblValue SET sValue = '" & m.App_Account_Process_GenerateString() & "' WHERE sCategory = 'Account' AND sDesc = 'Count'")
                      m.Close()
                      m = OpenFillForm(sUserName)
                      For i As Integer = 1 To 2
                          RunCommand(m, "Test")
                          ' Every try ends either in a post or in a limit message, so after try i
                          ' the two together must reach i.
                          Assert.True(WaitFor(Function() Posts().Length + oAnswer.Messages.Where(Function(s) s = LIMIT_MESSAGE).Count() = i))
                          Assert.True(PageLoaded(m))
                      Next
                      Assert.Equal(iPosts, Posts().Length)
                      ' Reads the stored count back into iCountAccount so the value after both
                      ' tries can be compared.
                      m.App_Account_Process_GetCount()
                      Assert.Equal(iStoredAfter, oCountField.GetValue(m))
                  End Using
              End Sub)
    End Sub
End Class
