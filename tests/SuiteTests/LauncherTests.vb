Imports System.IO
Imports NUnit.Framework

<TestFixture>
Public Class LauncherTests
    <Test>
    Public Sub ServesTheSiteOpensTheDecodedUrlAndEnds()
        Dim site As String = Path.Combine(ProgramOutput("Launcher"), "eReturn", "Online")
        File.WriteAllText(Path.Combine(site, "echo.aspx"), "<%@ Page Language=""C#"" %>path=<%= Request.Path %> a=<%= Request.QueryString[""a""] %> b=<%= Request.QueryString[""b""] %>")
        Dim opened As String = Path.Combine(Path.GetTempPath(), "launcher-opened.html")
        File.Delete(opened)
        Try
            Dim started As DateTime = DateTime.Now
            RunProgram(Path.Combine(ProgramOutput("Launcher"), "WindowsApplication1.exe"),
                       """echo.aspx?a=1#b=xHAXHyMDASPACEz"" ""JALRIVIA-TDS/TCS Downloads""", opened, 120000)
            Assert.AreEqual("http://localhost:8083/JALRIVIA/echo.aspx?a=1&b=x%23y z", File.ReadAllText(opened & ".url").Trim())
            Assert.AreEqual("path=/JALRIVIA/echo.aspx a=1 b=x#y z", File.ReadAllText(opened))
            Assert.GreaterOrEqual((DateTime.Now - started).TotalSeconds, 30)
        Finally
            File.Delete(Path.Combine(site, "echo.aspx"))
        End Try
    End Sub

    <Test>
    Public Sub WithIisSetItWritesTheBatchFileWhoseIisExpressServesThePageOnPort8084()
        Dim ini As String = Path.Combine(ProgramOutput("Launcher"), "settings.ini")
        Dim settings As String = File.ReadAllText(ini)
        Dim opened As String = Path.Combine(Path.GetTempPath(), "launcher-iis-opened.html")
        File.Delete(opened)
        Try
            File.WriteAllText(ini, settings.Replace("IIS=0", "IIS=1"))
            RunProgram(Path.Combine(ProgramOutput("Launcher"), "WindowsApplication1.exe"),
                       """Default.aspx?a=1"" ""JALRIVIA-TDS/TCS Downloads""", opened, 120000)
            Assert.AreEqual("http://localhost:8084/Default.aspx?a=1", File.ReadAllText(opened & ".url").Trim())
            StringAssert.Contains("name=""btnJustReq""", File.ReadAllText(opened))
        Finally
            File.WriteAllText(ini, settings)
            Process.Start("pkill", "-f IISExpress.exe").WaitForExit()
        End Try
    End Sub
End Class
