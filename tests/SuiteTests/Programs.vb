Imports System.IO
Imports NUnit.Framework

''' <summary>Starts the suite's programs the way their users do: under mono, in their own folder.</summary>
Public Module Programs
    Public Function Root() As String
        Return Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
    End Function

    ''' <summary>Folder of a built desktop program's output.</summary>
    Public Function ProgramOutput(ByVal program As String) As String
        Return Path.Combine(Root(), "WindowsApplication1", program, "bin", "Debug")
    End Function

    ''' <summary>Starts a program with the stand-ins of stubs/bin on PATH, in its own folder unless another is given.</summary>
    Public Function StartProgram(ByVal exe As String, ByVal arguments As String, Optional ByVal openedPage As String = "", Optional ByVal workingDirectory As String = Nothing) As Process
        Dim stubs As String = Path.Combine(Root(), "stubs", "bin")
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & arguments)
        info.UseShellExecute = False
        info.WorkingDirectory = If(workingDirectory, Path.GetDirectoryName(exe))
        info.EnvironmentVariables("PATH") = stubs & ":" & Environment.GetEnvironmentVariable("PATH")
        info.EnvironmentVariables("LD_PRELOAD") = Path.Combine(stubs, "shellexec.so")
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        info.EnvironmentVariables("OPENED_PAGE") = openedPage
        Return Process.Start(info)
    End Function

    ''' <summary>Runs a program to its end; fails when it does not end by itself in time.</summary>
    Public Function RunProgram(ByVal exe As String, ByVal arguments As String, ByVal openedPage As String, ByVal timeoutMs As Integer) As Integer
        Using p As Process = StartProgram(exe, arguments, openedPage)
            If Not p.WaitForExit(timeoutMs) Then
                p.Kill()
                Assert.Fail(Path.GetFileName(exe) & " did not end by itself")
            End If
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>Waits until a window with this title is shown on the X display; false after the timeout.</summary>
    Public Function WaitForWindow(ByVal title As String, ByVal timeoutMs As Integer) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < timeoutMs
            Dim info As New ProcessStartInfo("xwininfo", "-root -tree")
            info.UseShellExecute = False
            info.RedirectStandardOutput = True
            Using p As Process = Process.Start(info)
                If p.StandardOutput.ReadToEnd().Contains("""" & title & """") Then Return True
            End Using
            Threading.Thread.Sleep(500)
        Loop
        Return False
    End Function
End Module
