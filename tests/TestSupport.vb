' Helpers for the tests: a fresh install (database and registry), the web stand-in, answering
' message boxes, and running a test on a Windows Forms thread.
Imports System.IO
Imports System.Net
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestSupport

    Public ReadOnly Property RepoRoot As String
        Get
            Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until File.Exists(Path.Combine(sDir, "src", "ContactPro.sql"))
                sDir = Path.GetDirectoryName(sDir.TrimEnd("/"c))
            Loop
            Return sDir
        End Get
    End Property

    Public ReadOnly Property DbFile As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ContactPro.dat")
        End Get
    End Property

    ' A new install: the database made from src/ContactPro.sql and no uid in the registry.
    Public Sub FreshInstall()
        WindowsApplication1.mDb.cnDb.Close()
        Directory.CreateDirectory(Path.GetDirectoryName(DbFile))
        If File.Exists(DbFile) Then File.Delete(DbFile)
        Using cn As New SqliteConnection("Data Source=" & DbFile)
            cn.Open()
            Using cm As New SqliteCommand(File.ReadAllText(Path.Combine(RepoRoot, "src", "ContactPro.sql")), cn)
                cm.ExecuteNonQuery()
            End Using
        End Using
        Try
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree("WinXTapCp")
        Catch ex As ArgumentException
        End Try
        WindowsApplication1.modCommon.sAccountType = Nothing
    End Sub

    ' Runs one SQL statement on the database directly, to set up or read back a test's data.
    Public Function Sql(ByVal sSql As String) As DataTable
        Dim dt As New DataTable
        Using cn As New SqliteConnection("Data Source=" & DbFile)
            cn.Open()
            Using da As New SqliteDataAdapter(sSql, cn)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ' A System.Diagnostics.Process, named through reflection and used late-bound: the program's
    ' stubs/Process.vb declares a class of that name too, which makes the name ambiguous here.
    Private oWebProcess As Object
    Private iWebPort As Integer

    ' Starts the web stand-in once for the run, on a free loopback port, and sends the program's
    ' requests to it as their proxy.
    Public Sub UseWebStandIn()
        If oWebProcess Is Nothing OrElse oWebProcess.HasExited Then
            Dim oListener As New Sockets.TcpListener(IPAddress.Loopback, 0)
            oListener.Start()
            iWebPort = CType(oListener.LocalEndpoint, IPEndPoint).Port
            oListener.Stop()
            Dim sExe As String = Path.Combine(RepoRoot, "stubs", "web", "bin", "Release", "net48", "Web.exe")
            oWebProcess = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process").GetMethod("Start", {GetType(ProcessStartInfo)}).Invoke(Nothing, {New ProcessStartInfo("mono", """" & sExe & """ " & iWebPort) With {.UseShellExecute = False, .RedirectStandardOutput = True}})
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not oWebProcess.HasExited Then oWebProcess.Kill()
            oWebProcess.BeginOutputReadLine()
            File.WriteAllText(Path.Combine(Environment.GetEnvironmentVariable("HOME"), "web.pid"), oWebProcess.Id.ToString())
            Dim dtEnd As Date = Now.AddSeconds(20)
            Do
                Try
                    Using c As New Sockets.TcpClient("127.0.0.1", iWebPort)
                    End Using
                    Exit Do
                Catch ex As Sockets.SocketException
                    If Now > dtEnd Then Throw
                    Thread.Sleep(100)
                End Try
            Loop
        End If
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & iWebPort & "/")
    End Sub

    ' Runs a test body on its own STA thread, as the program's UI thread, and closes every form
    ' it left open.
    Public Sub RunUi(ByVal oBody As Action)
        Dim oError As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    oBody()
                                Catch ex As Exception
                                    oError = ex
                                Finally
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        f.Close()
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If oError IsNot Nothing Then Throw New Exception(oError.Message, oError)
    End Sub

    ' Pumps messages until the condition holds or the time runs out.
    Public Function WaitFor(ByVal oCondition As Func(Of Boolean), Optional ByVal iSeconds As Integer = 20) As Boolean
        Dim dtEnd As Date = Now.AddSeconds(iSeconds)
        Do Until oCondition()
            If Now > dtEnd Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    ' Logs in through the login window, as a user does, and returns the main window it opens.
    Public Function LogInToMain(Optional ByVal sUserName As String = "demo", Optional ByVal bRemember As Boolean = False) As WindowsApplication1.frmContactPro
        Dim f As New WindowsApplication1.frmLogin
        f.Show()
        f.txtUserName.Text = sUserName
        f.txtPassword.Text = "demo123"
        f.chkRemember.Checked = bRemember
        f.btnLogin.PerformClick()
        Assert.True(WaitFor(Function() OpenForm(Of WindowsApplication1.frmContactPro)() IsNot Nothing))
        Return OpenForm(Of WindowsApplication1.frmContactPro)()
    End Function

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function
End Module

' Answers every message box the program shows with its first button (OK or Yes) and keeps the
' texts shown, as a user who reads them would.
Public Class MessageBoxAnswerer
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private WithEvents tmrAnswer As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Sub New()
        tmrAnswer.Start()
    End Sub

    Private Sub tmrAnswer_Tick(sender As Object, e As EventArgs) Handles tmrAnswer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If f.GetType().Name.Contains("MessageBox") Then
                Dim oField = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(oField Is Nothing, f.Text, CStr(oField.GetValue(f))))
                Dim oButton As Button = f.Controls.OfType(Of Button)().FirstOrDefault()
                If oButton IsNot Nothing Then oButton.PerformClick() Else f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrAnswer.Stop()
        tmrAnswer.Dispose()
    End Sub
End Class
