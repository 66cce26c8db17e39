Imports System.IO
Imports NUnit.Framework

''' <summary>The desktop tools PanCheck, TracesLogin and Challan281, each given Drive.txt naming a folder with its ini file.</summary>
<TestFixture>
Public Class DesktopTests
    Private Function Prepare(ByVal program As String, ByVal iniName As String, ByVal ini As String) As String
        Dim data As String = Path.Combine(Path.GetTempPath(), program & "-data")
        Directory.CreateDirectory(data)
        File.WriteAllText(Path.Combine(data, iniName), ini)
        File.WriteAllText(Path.Combine(ProgramOutput(program), "Drive.txt"), data)
        Return Path.Combine(ProgramOutput(program), "WindowsApplication1.exe")
    End Function

    ''' <summary>The PAN is the CHALLAN section's PAN key, whatever other lines name; the tool may be started from any folder.</summary>
    <TestCase("[CHALLAN]|PAN=AAAPA-1234A", False, "Name : ASHOK KUMAR AGARWAL")>
    <TestCase("[CHALLAN]|PAN=AAAPA-1234A", True, "Name : ASHOK KUMAR AGARWAL")>
    <TestCase("[CHALLAN]|; PAN of the deductor below|PAN=AAAPA-1234A", False, "Name : ASHOK KUMAR AGARWAL")>
    <TestCase("[CHALLAN]|DPAN=ZZZPZ9999Z|PAN=AAAPA-1234A", False, "Name : ASHOK KUMAR AGARWAL")>
    <TestCase("[SETTINGS]|FORM=CHALLAN 280|PAN=ZZZPZ9999Z||[CHALLAN]|PAN=AAAPA-1234A", False, "Name : ASHOK KUMAR AGARWAL")>
    <TestCase("[CHALLAN]|CIN=1|[BANK]|PAN=AAAPA-1234A", False, "PAN structure is not valid")>
    Public Sub PanCheckShowsTheServiceAnswerForTheIniPan(ByVal ini As String, ByVal elsewhere As Boolean, ByVal expected As String)
        Dim exe As String = Prepare("PanCheck", "itaxsite.ini", ini.Replace("|", vbLf) & vbLf)
        File.Delete(Path.Combine(ProgramOutput("PanCheck"), "a.txt"))
        Using p As Process = StartProgram(exe, "", workingDirectory:=If(elsewhere, Path.GetTempPath(), Nothing))
            Try
                Assert.IsTrue(WaitForWindow("JALRIVIA PAN Verification", 30000))
                Dim answer As String = File.ReadAllText(Path.Combine(ProgramOutput("PanCheck"), "a.txt"))
                StringAssert.Contains(expected, answer)
                Assert.IsFalse(File.Exists(Path.Combine(ProgramOutput("PanCheck"), "CheckPan.bat")))
            Finally
                p.Kill()
                p.WaitForExit()
            End Try
        End Using
    End Sub

    <TestCase("PanCheck", "itaxsite.ini", "280")>
    <TestCase("Challan281", "TDSsite.ini", "")>
    Public Sub ChallanFormOpens(ByVal program As String, ByVal iniName As String, ByVal arguments As String)
        Dim exe As String = Prepare(program, iniName, "[CHALLAN]" & vbLf & "PAN=AAAPA1234A" & vbLf)
        Using p As Process = StartProgram(exe, arguments)
            Try
                Assert.IsTrue(WaitForWindow("JALRIVIA Challan Depositing", 30000))
            Finally
                p.Kill()
            End Try
        End Using
    End Sub

    <Test>
    Public Sub TracesLoginTitleFollowsTheIniWorkAndEmptyWorkEnds()
        Dim exe As String = Prepare("TracesLogin", "TDSSite.ini", "[JALRIVIA]" & vbLf & "TAN=DELA12345B" & vbLf & "Work=Profile Update" & vbLf)
        Using p As Process = StartProgram(exe, "")
            Try
                Assert.IsTrue(WaitForWindow("JALRIVIA TDS Profile Update", 30000))
            Finally
                p.Kill()
            End Try
        End Using
        ' A Work key of the next section is not this one's.
        Prepare("TracesLogin", "TDSSite.ini", "[JALRIVIA]" & vbLf & "TAN=DELA12345B" & vbLf & "[CHALLAN]" & vbLf & "Work=Login" & vbLf)
        RunProgram(exe, "", "", 30000)
    End Sub
End Class
