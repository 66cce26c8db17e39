Imports System.IO
Imports NUnit.Framework

''' <summary>The service client run in each mode against the service stand-in; message boxes are answered with Enter.</summary>
<TestFixture>
Public Class ServiceClientTests
    Private service As Process
    Private work As String
    Private Const Ashok As String = "?P=AAAPA1234A#DOB=01/02/1980#AYR=2024-25#Pas=SecretAmperCent1"

    <OneTimeSetUp>
    Public Sub StartService()
        service = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Root(), "stubs", "JALRIVIAService", "bin", "Debug", "JALRIVIAService.exe") & """ 8090") With {.UseShellExecute = False})
        Threading.Thread.Sleep(2000)
        work = Path.Combine(Path.GetTempPath(), "client-work")
        Directory.CreateDirectory(work)
    End Sub

    <OneTimeTearDown>
    Public Sub StopService()
        service.Kill()
    End Sub

    ''' <summary>Runs the client with (credentials, file, mode), pressing Enter until it ends; returns the file's text.</summary>
    Private Function RunMode(ByVal credentials As String, ByVal file As String, ByVal mode As String) As String
        Dim exe As String = Path.Combine(ProgramOutput("ServiceClient"), "WindowsApplication1.exe")
        Using p As Process = StartProgram(exe, """" & credentials & """ """ & file & """ " & mode, file & ".opened")
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Do Until p.WaitForExit(1500)
                If sw.ElapsedMilliseconds > 60000 Then p.Kill() : Assert.Fail(mode & " did not end")
                Process.Start(New ProcessStartInfo("xdotool", "key Return") With {.UseShellExecute = False}).WaitForExit()
            Loop
        End Using
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    <TestCase(Ashok, "IT_ACK", "PAN AAAPA1234A|AY 2024-25|ITR-1|Ack No ")>
    <TestCase("?P=AAAPA1234A#DOB=01/02/1980#AYR=2024-25#Pas=Secret1", "IT_ACK", "Invalid Password")>
    <TestCase(Ashok, "IT_HIST", "ASHOK KUMAR AGARWAL|Refund paid")>
    <TestCase(Ashok, "IT_CALIST", "CCCPC7777C|CHANDRA CHARTERED")>
    <TestCase("?P=CCCPC7777C#DOB=10/10/1970#Pas=capass", "IT_CLIENTLIST", "BBBPB5678B|BINA BOSE")>
    <TestCase("?T=DELA12345B#FD=240712300001234", "FT_RECT", "Receipt No 240712300001234|Form 26Q|FY 2024-25|Quarter Q1|Filed 31/07/2024")>
    <TestCase("?T=DELA12345B#FD=240725600007890", "FT_RECT", "No receipt 240725600007890 found for TAN DELA12345B")>
    Public Sub TextModesWriteTheServiceAnswer(ByVal credentials As String, ByVal mode As String, ByVal expected As String)
        StringAssert.Contains(expected, RunMode(credentials, Path.Combine(work, mode & ".txt"), mode))
    End Sub

    <Test>
    Public Sub ChallanViewListsTheTansChallansInTheDateRange()
        Dim file As String = Path.Combine(work, "challans.txt")
        IO.File.WriteAllText(file, "ARR;")
        RunMode("?T=DELA12345B#FD=01052024#TD=30062024", file, "FT_CHV")
        Dim answer As String = IO.File.ReadAllText(file & "a")
        StringAssert.Contains("Serial 00412", answer)
        StringAssert.DoesNotContain("Serial 00231", answer)
    End Sub

    <TestCase("IT_ITRV")>
    <TestCase("IT_26ASP")>
    Public Sub PdfModesDecryptAndOpenTheFile(ByVal mode As String)
        Dim file As String = Path.Combine(work, mode & ".pdf")
        RunMode(Ashok, file, mode)
        Dim opened As String = IO.File.ReadAllText(file & ".opened")
        StringAssert.StartsWith("%PDF", opened)
        StringAssert.DoesNotContain("/Encrypt", opened)
        StringAssert.Contains("/Encrypt", IO.File.ReadAllText(file))
    End Sub

    <Test>
    Public Sub WrongLoginInAFileModeShowsPasswordWrong()
        Dim exe As String = Path.Combine(ProgramOutput("ServiceClient"), "WindowsApplication1.exe")
        Using p As Process = StartProgram(exe, """" & Ashok.Replace("1980", "1981") & """ """ & Path.Combine(work, "wrong.zip") & """ IT_26AS")
            Try
                Assert.IsTrue(WaitForWindow("WindowsApplication1", 30000))
                Threading.Thread.Sleep(1000)
                Process.Start(New ProcessStartInfo("xdotool", "key Return") With {.UseShellExecute = False}).WaitForExit()
                Assert.IsTrue(WaitForWindow("Password Wrong...", 30000))
            Finally
                p.Kill()
            End Try
        End Using
    End Sub

    <Test>
    Public Sub Form26ASIsUnzippedBesideTheDownload()
        RunMode(Ashok, work & "\26AS.zip", "IT_26AS")
        StringAssert.Contains("Name ASHOK KUMAR AGARWAL", IO.File.ReadAllText(Path.Combine(work, "AAAPA1234A-2024-26AS.txt")))
    End Sub
End Class
