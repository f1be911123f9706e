' A stand-in for Process.Start with a web address: on Windows the shell opens it in the
' default browser. Mono 6.8 means to hand it to xdg-open (then gnome-open, kfmclient) but never
' does: in its ShellExecuteEx it finds the handler on PATH and then gives up because the failed
' first attempt (running the address itself) is still its result, throwing Win32Exception
' "Cannot find the specified file" whatever launcher is installed. So here an address (a name
' with "://") is given to the program xdg-open found on PATH, as Mono means to (stubs/bin/xdg-open
' stands in for the browser); anything else goes to the framework's Process.Start as before.
' Only Start(fileName) is here, the one member the program calls. Compiled in only off Windows.
Option Strict On
Option Explicit On

Imports System.Reflection

Namespace Global.System.Diagnostics

    Friend NotInheritable Class Process

        Private Sub New()
        End Sub

        Public Shared Function Start(ByVal fileName As String) As Process
            Dim oStart As New ProcessStartInfo(fileName)
            If fileName IsNot Nothing AndAlso fileName.Contains("://") Then oStart = New ProcessStartInfo("xdg-open", """" & fileName.Replace("""", "%22") & """") With {.UseShellExecute = False}
            ' The framework's Process, which this class hides from the program by its name.
            Try
                GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process").GetMethod("Start", {GetType(ProcessStartInfo)}).Invoke(Nothing, {oStart})
            Catch ex As TargetInvocationException
                Throw ex.InnerException
            End Try
            Return Nothing
        End Function

    End Class

End Namespace
