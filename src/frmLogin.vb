Imports System.Data.OleDb

Public Class frmLogin

    ' Declare Varibales
    Private sPassword As String
    ''' <summary>
    ''' Read from tblValue by Login_Process_Fill and sent with every login request.
    ''' </summary>
    Private sSid As String
    ''' <summary>
    ''' Compared with -1, the integer VB uses for True; only that stored value starts a login
    ''' without a click.
    ''' </summary>
    Private iLoginAutomatically As Integer

    ''' <summary>
    ''' Login_Process_Initialize runs only after Db_Data_Init, because Login_Process_Fill queries
    ''' tblValue.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Initialize Db Connection
        gsDbMode = "Release"
        Call Db_Data_Init()

        ' Initialize Login Process
        Login_Process_Initialize()

    End Sub

    ' Interface Events
    Private Sub chkSeePassword_CheckedChanged(sender As Object, e As EventArgs) Handles chkSeePassword.CheckedChanged

        ' Clearing PasswordChar shows the password as plain text, and "*" masks it again.
        If Login_Interface_chkSeePassword_Get() = True Then
            txtPassword.PasswordChar = ""
        Else
            txtPassword.PasswordChar = "*"
        End If
    End Sub
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click

        ' Login Do
        Call Login_Event_Do()
    End Sub

    ' Events
    Sub Login_Event_Do()

        ' Validate Interface
        If Login_Helper_IsValid() = False Then
            Exit Sub
        End If

        ' Save
        sUserName = Login_Interface_txtUserName_Get()
        ' Saving happens before the request is sent, so the remembered name and password are
        ' stored even if the login then fails.
        If Login_Interface_chkRemember_Get() = True Then
            Call Login_Process_Save()
        End If

        ' Login Process Do
        Call Login_Process_Do()

    End Sub

    ' Initialize
    Sub Login_Process_Initialize()
        Login_Process_Fill()

        ' Login_Process_Fill has already put the saved name and password into the text boxes, so
        ' the automatic login validates and sends those stored values.
        If iLoginAutomatically = -1 Then
            Login_Event_Do()
        End If

    End Sub
    ' Login
    Sub Login_Process_Do()
        ' This local sPassword hides the field, so the request uses the text box value and not the
        ' decrypted field.
        Dim sPassword As String, sRequest As String, sResult As String
        Dim sResultSplit() As String

        ' Login Do
        sPassword = Login_Interface_txtPassword_Get()
        ' Each value is escaped so that "&" or "=" in a password cannot break the form fields, and
        ' If(x, "") turns Nothing into an empty value.
        sRequest = "UserName=" + Uri.EscapeDataString(If(sUserName, "")) + "&Password=" + Uri.EscapeDataString(If(sPassword, "")) + "&Sid=" + Uri.EscapeDataString(If(sSid, ""))
        sResult = Login_Process_Request("http://www.vendor-site.example/Parts/ContactPro/Login/Login.php", "POST", sRequest)
        MsgBox(sResult)

        ' Results Process
        sResultSplit = sResult.Split(";")

        ' Success
        If sResultSplit(0) = "Success" Then
            ' Save Sid
            If CDbl(sResultSplit(1)) > -1 Then
                ' The reply is read by position: "Success;42;…" stores Sid "42", while a Sid of -1
                ' or lower leaves the stored one unchanged.
                Call Login_Process_SaveSid(sResultSplit(1))
            End If
            ' Fields 2 to 7 go into globals, with field 5 not read, so a successful reply needs at
            ' least eight fields or the indexing throws.
            sAccountType = sResultSplit(2)
            gsAccountExpirationDate = sResultSplit(3)
            sResetAppAccount = sResultSplit(4)
            giTrialAccountLimit = sResultSplit(6)
            gsPoweredBy = sResultSplit(7)

            ' Run App
            frmContactPro.Show()
            Me.Close()

        Else
            ' Any reply whose first field is not exactly "Success" lands here.
            MsgBox("Wrong UserName / Password")
        End If
    End Sub

    ' Login Process Sid
    Sub Login_Process_SaveSid(ByVal sSid As String)
        Dim sSQL As String

        ' sSQL
        sSQL = "UPDATE tblValue SET sValue = '" + sSid.Replace("'", "''") + "' WHERE sGroup = 'Login' AND sDesc = 'Sid'"

        ' Execute
        Call Db_Data_Execute("Update", sSQL)
    End Sub

    ' Login Process Data 
    Sub Login_Process_Fill()
        ' Each setting is one tblValue row keyed by sGroup and sDesc, and dtQuery is read right
        ' after each Select, before the next query runs.
        Dim sSQL As String

        ' Update User Name
        sSQL = "SELECT sValue FROM tblValue WHERE sGroup = 'Login' AND sDesc = 'UserName'"
        Call Db_Data_Execute("Select", sSQL)
        If dtQuery.Rows.Count > 0 Then
            If IsDBNull(dtQuery.Rows(0).Item("sValue")) = False Then
                Call Login_Interface_txtUserName_Fill(dtQuery.Rows(0).Item("sValue"))
            End If
        End If

        ' Update Password
        sSQL = "SELECT sValue FROM tblValue WHERE sGroup = 'Login' AND sDesc = 'Password'"
        Call Db_Data_Execute("Select", sSQL)
        If dtQuery.Rows.Count > 0 Then
            If IsDBNull(dtQuery.Rows(0).Item("sValue")) = False Then
                ' The password is stored encrypted; the decrypted text is kept in the field
                ' sPassword, which Login_Process_ConvertToPasswordMode reads.
                sPassword = Encrypt_Process_Decrypt(dtQuery.Rows(0).Item("sValue"))
                Call Login_Interface_txtPassword_Fill(sPassword)
            End If
        End If


        ' Update Sid
        sSQL = "SELECT sValue FROM tblValue WHERE sGroup = 'Login' AND sDesc = 'Sid'"
        Call Db_Data_Execute("Select", sSQL)
        If dtQuery.Rows.Count > 0 Then
            If IsDBNull(dtQuery.Rows(0).Item("sValue")) = False Then
                sSid = dtQuery.Rows(0).Item("sValue")
            End If
        End If

        ' Update Login Automatically
        sSQL = "SELECT iValue FROM tblValue WHERE sGroup = 'Login' AND sDesc = 'LoginAutomatically'"
        Call Db_Data_Execute("Select", sSQL)
        If dtQuery.Rows.Count > 0 Then
            If IsDBNull(dtQuery.Rows(0).Item("iValue")) = False Then
                iLoginAutomatically = dtQuery.Rows(0).Item("iValue")
            End If
        End If

    End Sub
    ' Login Process Save
    Sub Login_Process_Save()
        Dim sEncryptedPassword As String, sSQL As String

        ' Username
        sSQL = "UPDATE tblValue SET sValue = '" + sUserName.Replace("'", "''") + "' WHERE sGroup = 'Login' AND sDesc = 'UserName'"
        ' UPDATE only changes rows that already exist, so if a Login row is missing, nothing is
        ' saved for it.
        Call Db_Data_Execute("Update", sSQL)

        ' Password
        sEncryptedPassword = Encrypt_Process_Encrypt(Login_Interface_txtPassword_Get)
        sSQL = "UPDATE tblValue SET sValue = '" + sEncryptedPassword.Replace("'", "''") + "' WHERE sGroup = 'Login' AND sDesc = 'Password'"
        Call Db_Data_Execute("Update", sSQL)

    End Sub

    ' Convert Password To Password Mode
    Function Login_Process_ConvertToPasswordMode(ByVal bMode As Boolean) As String

        ' Builds one "*" per character of the saved password, so "abc" gives "***", starting from
        ' the Nothing return value.
        If bMode = True Then
            For i = 1 To sPassword.Length
                Login_Process_ConvertToPasswordMode = Login_Process_ConvertToPasswordMode + "*"
            Next i
            Exit Function
        End If

        ' With bMode False, the decrypted password comes back unmasked.
        Login_Process_ConvertToPasswordMode = sPassword
    End Function

    ' Helper
    Function Login_Helper_IsValid() As Boolean

        ' Starts as True and turns False at the first failing check, so only one message is shown
        ' and the user name is checked first.
        Login_Helper_IsValid = True

        ' Test User Name
        If Login_Interface_txtUserName_Get().Length = 0 Then
            MsgBox("UserName Cannot Be Empty")
            Login_Helper_IsValid = False
            Exit Function
        End If

        ' Test Password
        If Login_Interface_txtPassword_Get().Length = 0 Then
            MsgBox("Password Cannot Be Empty")
            Login_Helper_IsValid = False
            Exit Function
        End If

        Exit Function

    End Function

    ' Interface
    Sub Login_Interface_txtUserName_Fill(ByVal sValue As String)
        txtUserName.Text = sValue
    End Sub
    Function Login_Interface_txtUserName_Get() As String
        Return txtUserName.Text.Trim
    End Function
    Sub Login_Interface_txtPassword_Fill(ByVal sValue As String)
        txtPassword.Text = sValue
    End Sub
    Function Login_Interface_txtPassword_Get() As String
        Return txtPassword.Text.Trim
    End Function
    Sub Login_Interface_chkRemember_Fill(ByVal bValue As Boolean)
        chkRemember.Checked = bValue
    End Sub
    Function Login_Interface_chkRemember_Get() As Boolean
        ' CheckState converts to Boolean as nonzero, so both Checked and Indeterminate read as
        ' True.
        Return chkRemember.CheckState
    End Function
    Sub Login_Interface_chkSeePassword_Fill(ByVal bValue As Boolean)
        chkSeePassword.Checked = bValue
    End Sub
    Function Login_Interface_chkSeePassword_Get() As Boolean
        Return chkSeePassword.CheckState
    End Function

    ' Unused Components
    Private Sub txtUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged

    End Sub
    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged

    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click


    End Sub
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub
    Private Sub chkRemember_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemember.CheckedChanged

    End Sub
    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Process.Start with a web address opens it in the system's default handler.
        Process.Start("http://vendor-site.example/Redir/Keyword-Manager-Register_New_Account")
    End Sub
End Class
