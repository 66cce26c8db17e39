Imports System.IO
Imports NUnit.Framework

<TestFixture>
Public Class LauncherTests
    ''' <summary>Folder of a built part's output, from this test's own output folder.</summary>
    Public Shared Function PartOutput(ByVal part As String) As String
        Return Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", part, "src", "bin", "Debug"))
    End Function

    ''' <summary>Runs a program under mono with the stand-in opener on PATH; returns its exit code.</summary>
    Public Shared Function RunProgram(ByVal exe As String, ByVal arguments As String, ByVal openedPage As String, ByVal timeoutMs As Integer) As Integer
        Dim stubs As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "stubs", "bin"))
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & arguments)
        info.UseShellExecute = False
        info.WorkingDirectory = Path.GetDirectoryName(exe)
        info.EnvironmentVariables("PATH") = stubs & ":" & Environment.GetEnvironmentVariable("PATH")
        info.EnvironmentVariables("LD_PRELOAD") = Path.Combine(stubs, "shellexec.so")
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        info.EnvironmentVariables("OPENED_PAGE") = openedPage
        Using p As Process = Process.Start(info)
            If Not p.WaitForExit(timeoutMs) Then
                p.Kill()
                Assert.Fail(Path.GetFileName(exe) & " did not end by itself")
            End If
            Return p.ExitCode
        End Using
    End Function

    <Test>
    Public Sub ServesTheSiteOpensTheDecodedUrlAndEnds()
        Dim site As String = Path.Combine(PartOutput("001_WindowsApplication1"), "eReturn", "Online")
        File.WriteAllText(Path.Combine(site, "echo.aspx"), "<%@ Page Language=""C#"" %>path=<%= Request.Path %> a=<%= Request.QueryString[""a""] %> b=<%= Request.QueryString[""b""] %>")
        Dim opened As String = Path.Combine(Path.GetTempPath(), "launcher-opened.html")
        File.Delete(opened)
        Try
            Dim started As DateTime = DateTime.Now
            RunProgram(Path.Combine(PartOutput("001_WindowsApplication1"), "WindowsApplication1.exe"),
                       """echo.aspx?a=1#b=xHAXHyMDASPACEz"" ""JALRIVIA-TDS/TCS Downloads""", opened, 120000)
            Assert.AreEqual("http://localhost:8083/JALRIVIA/echo.aspx?a=1&b=x%23y z", File.ReadAllText(opened & ".url").Trim())
            Assert.AreEqual("path=/JALRIVIA/echo.aspx a=1 b=x#y z", File.ReadAllText(opened))
            Assert.GreaterOrEqual((DateTime.Now - started).TotalSeconds, 30)
        Finally
            File.Delete(Path.Combine(site, "echo.aspx"))
        End Try
    End Sub
End Class
