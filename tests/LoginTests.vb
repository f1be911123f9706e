Imports WindowsApplication1

' Log in, remember login, the main window's start.
Public Class LoginTests

    ''' <summary>
    ''' Shows a new login form, types the name and password, sets the Remember box from bRemember
    ''' and clicks Login. It returns the form so the caller can check whether a successful login
    ''' disposed it or a refused one left it open.
    ''' </summary>
    Private Shared Function LogIn(ByVal sUserName As String, ByVal sPassword As String, Optional ByVal bRemember As Boolean = False) As frmLogin
        Dim f As New frmLogin
        f.Show()
        f.txtUserName.Text = sUserName
        f.txtPassword.Text = sPassword
        f.chkRemember.Checked = bRemember
        f.btnLogin.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub GoodLoginOpensTheMainWindowWithTheAccount()
        FreshInstall()
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim f = LogIn("demo", "demo123")
                      ' The test polls with WaitFor instead of checking once, then looks the main
                      ' window up again to read its account labels.
                      Assert.True(WaitFor(Function() OpenForm(Of frmContactPro)() IsNot Nothing))
                      Dim m = OpenForm(Of frmContactPro)()
                      Assert.True(f.IsDisposed)
                      Assert.Equal("Trial", m.lblAccountType.Text)
                      Assert.Equal("Reset Date:", m.lblAccountDateTitle.Text)
                      ' A Trial account's reset date is expected seven days after today. A run on
                      ' the 3rd must find a label that parses to the 10th.
                      Assert.Equal(Today.AddDays(7), Date.Parse(m.lblAccountDate.Text))
                  End Using
              End Sub)
    End Sub

    ''' <summary>
    ''' Each row pairs a refused login with the message box text it must raise. The empty name is
    ''' sent with a valid password, and the empty password with a valid name, so each message is
    ''' tested on its own.
    ''' </summary>
    <Theory>
    <InlineData("demo", "wrong", "Wrong UserName / Password")>
    <InlineData("", "demo123", "UserName Cannot Be Empty")>
    <InlineData("demo", "", "Password Cannot Be Empty")>
    Public Sub BadLoginIsRefused(ByVal sUserName As String, ByVal sPassword As String, ByVal sMessage As String)
        FreshInstall()
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      Dim f = LogIn(sUserName, sPassword)
                      Assert.Contains(sMessage, oAnswer.Messages)
                      ' A refused login keeps the login form open, and no main window appears.
                      Assert.False(f.IsDisposed)
                      Assert.Null(OpenForm(Of frmContactPro)())
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub RememberLoginFillsTheNextStart()
        FreshInstall()
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      LogIn("demo", "demo123", True)
                      Assert.True(WaitFor(Function() OpenForm(Of frmContactPro)() IsNot Nothing))
                  End Using
              End Sub)
        ' After the first RunUi, the remembered password must be stored as the Base64 of its UTF-8
        ' bytes in tblValue, in group Login with description Password.
        Assert.Equal(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("demo123")), Sql("SELECT sValue FROM tblValue WHERE sGroup = 'Login' AND sDesc = 'Password'").Rows(0)(0))
        ' The connection is closed between the two starts. The login form shown next must fill
        ' both boxes from what was remembered, with no typing.
        mDb.cnDb.Close()
        RunUi(Sub()
                  Dim f As New frmLogin
                  f.Show()
                  Assert.Equal("demo", f.txtUserName.Text)
                  Assert.Equal("demo123", f.txtPassword.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub MainWindowStartRunsEveryInit()
        FreshInstall()
        UseWebStandIn()
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      LogIn("demo", "demo123")
                      Assert.True(WaitFor(Function() OpenForm(Of frmContactPro)() IsNot Nothing))
                      Dim m = OpenForm(Of frmContactPro)()
                      ' On a fresh install the uid check must not raise its message, and each of
                      ' the four command and status combos must be filled.
                      Assert.DoesNotContain("Uid Is Not Equal", oAnswer.Messages)
                      Assert.StartsWith("ContactPro", m.Text)
                      Assert.True(m.btnUpgradeAccount.Visible)
                      Assert.NotEmpty(m.cmbCommandFillFormCommand.Items)
                      Assert.NotEmpty(m.cmbCommandFindContact.Items)
                      Assert.NotEmpty(m.cmbStatusSchedule.Items)
                      Assert.NotEmpty(m.cmbCommandMessageList.Items)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub AnotherInstallsUidStopsTheStart()
        FreshInstall()
        UseWebStandIn()
        ' Writes the uid -5 under HKEY_CURRENT_USER\WinXTapCp before logging in. The main window
        ' still opens, but it raises "Uid Is Not Equal" and leaves the fill-form command list
        ' empty.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\WinXTapCp", "UidValue", "-5")
        RunUi(Sub()
                  Using oAnswer As New MessageBoxAnswerer
                      LogIn("demo", "demo123")
                      Assert.True(WaitFor(Function() OpenForm(Of frmContactPro)() IsNot Nothing))
                      Assert.Contains("Uid Is Not Equal", oAnswer.Messages)
                      Assert.Empty(OpenForm(Of frmContactPro)().cmbCommandFillFormCommand.Items)
                  End Using
              End Sub)
    End Sub
End Class
