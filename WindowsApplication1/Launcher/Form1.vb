Imports System.Threading
Imports System.Diagnostics
Imports Microsoft.VisualStudio.WebHost
Public Class Form1
    Private eventHandled As Boolean
    Dim WithEvents myProcess As New Process()

    Dim webServer As Server
    ''' <summary>
    ''' Argument 0 is the page path under the site root and argument 1 is the window title prefix to
    ''' watch. The IIS value must be exactly "1", with no spaces around "=", to pick IIS Express.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objIni As New clsIniFile
        objIni.INIFileName = Application.StartupPath & "\" & "settings.ini"
        If objIni.GetValue("JALRIVIA", "IIS") = "1" Then
            Tapas_EVATIIS(My.Application.CommandLineArgs(0))
            Exit Sub
        End If

        Call Tapas_EVAT(My.Application.CommandLineArgs(0))

    End Sub
    Public Sub Tapas_EVAT(ByVal TempText As String)
        On Error Resume Next
        Dim webPath As String

        webServer.Stop()
        ' Serves eReturn\Online at virtual path /JALRIVIA on port 8083. RootUrl carries both, so
        ' the page path is appended to it.
        webServer = New Server(8083, "/JALRIVIA", Application.StartupPath & "\eReturn\Online")
        webServer.Start()

        Dim rootUrl As String = webServer.RootUrl

        ' Decodes placeholders from the command line. For example "a.aspxHAXHx#y=1" becomes
        ' "a.aspx%23x&y=1". "Percentage" becomes "%2525", which yields "%" only after two rounds
        ' of URL decoding.
        TempText = Replace(TempText, "HAXH", "%23")
        TempText = Replace(TempText, "ampercent", "%26")
        TempText = Replace(TempText, "Percentage", "%2525")
        TempText = Replace(TempText, "MDASPACE", " ")
        TempText = Replace(TempText, "#", "&")
        webPath = rootUrl & "/" & TempText

        myProcess.EnableRaisingEvents = True

        myProcess.StartInfo.FileName = webPath

        ' Starting a URL as the file name opens it in the default browser.
        myProcess.Start()

        ' Gives the browser time to open its window before polling starts. The TDS/TCS downloads
        ' window gets 30 seconds and all others get 90.
        If My.Application.CommandLineArgs(1) = "JALRIVIA-TDS/TCS Downloads" Then
            wait(30000)
        Else
            wait(90000)
        End If
        Clipboard.Clear()
        IsProcessRunning(My.Application.CommandLineArgs(1))
    End Sub
    Public Sub Tapas_EVATIIS(ByVal TempText As String)
        On Error Resume Next
        Dim FileStream As System.IO.FileStream
        Dim addressWidth As String
        Dim programFiles As String
        Dim echoOffLine As String = "@Echo off"
        Dim setPathLine As String = ""
        Dim iisExpressLine As String = ""
        Dim objWMIService, objItem, colItems
        objWMIService = GetObject("Winmgmts:")
        colItems = objWMIService.ExecQuery("SELECT * FROM Win32_Processor")
        ' On a machine with several processors, the last one's AddressWidth decides.
        For Each objItem In colItems
            addressWidth = objItem.AddressWidth
        Next
        programFiles = ""
        ' A 32-bit system has IIS Express under Program Files, and a 64-bit one has it under
        ' Program Files (x86).
        If addressWidth = "32" Then
            programFiles = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        Else
            programFiles = Environment.ExpandEnvironmentVariables("%ProgramFiles(x86)%")
        End If
        setPathLine = "set path=%PATH%;" & programFiles & "\IIS Express"
        iisExpressLine = "iisexpress /path:" & Application.StartupPath & "\eReturn\Online" & "  " & "/port:8084"
        TempText = Replace(TempText, "HAXH", "%23")
        TempText = Replace(TempText, "ampercent", "%26")
        TempText = Replace(TempText, "Percentage", "%2525")
        TempText = Replace(TempText, "MDASPACE", " ")
        TempText = Replace(TempText, "#", "&")
        Dim fi As New System.IO.FileInfo(Application.StartupPath & "\ereturn\Temp.bat")
        ' CreateNew throws if the file exists, so any old batch file is removed first.
        If fi.Exists Then
            fi.Delete()
        End If
        FileStream = New System.IO.FileStream(Application.StartupPath & "\ereturn\Temp.bat", IO.FileMode.CreateNew)
        Dim objWriter As System.IO.StreamWriter
        objWriter = New System.IO.StreamWriter(FileStream)
        objWriter.WriteLine(echoOffLine)
        objWriter.WriteLine(setPathLine)
        objWriter.WriteLine(iisExpressLine)
        ' Pause holds the console open after IIS Express exits, so its output stays visible.
        objWriter.WriteLine("Pause")
        objWriter.Close()
        FileStream.Close()
        System.Diagnostics.Process.Start(Application.StartupPath & "\ereturn\Temp.bat")
        ' The port must match the /port value in the batch file. The browser is started without
        ' waiting for IIS Express to listen.
        Dim pageUrl As String = "http://localhost:8084/" & TempText
        System.Diagnostics.Process.Start(pageUrl)
        If My.Application.CommandLineArgs(1) = "JALRIVIA-TDS/TCS Downloads" Then
            wait(30000)
        Else
            wait(90000)
        End If
        Clipboard.Clear()
        IsProcessRunning(My.Application.CommandLineArgs(1))
    End Sub
    ''' <summary>
    ''' Never returns. It polls without delay until no process has a main window title beginning
    ''' with name, then End shuts down the whole application.
    ''' </summary>
    Function IsProcessRunning(ByVal name As String) As Boolean


        Dim windowFound As Object = False

        Do While True
            windowFound = False
            Dim processes() As Process
            processes = System.Diagnostics.Process.GetProcesses()
            Dim runningProcess As Process
            For Each runningProcess In processes
                If Mid(runningProcess.MainWindowTitle, 1, Len(name)) = name Then
                    windowFound = True
                    Exit For
                End If
            Next

            If windowFound = False Then
                End
            End If
        Loop
    End Function
    ''' <summary>
    ''' Spins while pumping messages so the form stays responsive. The interval is in milliseconds.
    ''' </summary>
    Private Sub wait(ByVal interval As Integer)
        Dim sw As New Stopwatch
        sw.Start()
        Do While sw.ElapsedMilliseconds < interval
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub
End Class
