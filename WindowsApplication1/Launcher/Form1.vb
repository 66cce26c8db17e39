Imports System.Threading
Imports System.Diagnostics
Imports Microsoft.VisualStudio.WebHost
Public Class Form1
    Private eventHandled As Boolean
    Dim WithEvents myProcess As New Process()

    Dim s As Server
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

        s.Stop()
        ' Serves eReturn\Online at virtual path /JALRIVIA on port 8083. RootUrl carries both, so
        ' the page path is appended to it.
        s = New Server(8083, "/JALRIVIA", Application.StartupPath & "\eReturn\Online")
        s.Start()

        Dim rootUrl As String = s.RootUrl

        ' Decodes placeholders from the command line. For example "a.aspxHAXHx#y=1" becomes
        ' "a.aspx%23x&y=1". "Percentage" becomes "%2525", which yields "%" only after two rounds
        ' of URL decoding.
        TempText = Replace(TempText, "HAXH", "%23")
        TempText = Replace(TempText, "ampercent", "%26")
        TempText = Replace(TempText, "Percentage", "%2525")
        TempText = Replace(TempText, "MDASPACE", " ")
        TempText = Replace(TempText, "#", "&")
        webPath = "" & rootUrl & "/" & TempText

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
        Dim ArchVers As String
        Dim Archy As String
        Dim Set_Pathh As String = "@Echo off"
        Dim PathVar As String = ""
        Dim IE_Bat As String = ""
        Dim objWMIService, objItem, colItems
        objWMIService = GetObject("Winmgmts:")
        colItems = objWMIService.ExecQuery("SELECT * FROM Win32_Processor")
        ' On a machine with several processors, the last one's AddressWidth decides.
        For Each objItem In colItems
            ArchVers = objItem.AddressWidth
        Next
        Archy = ""
        ' A 32-bit system has IIS Express under Program Files, and a 64-bit one has it under
        ' Program Files (x86).
        If ArchVers = "32" Then
            Archy = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        Else
            Archy = Environment.ExpandEnvironmentVariables("%ProgramFiles(x86)%")
        End If
        PathVar = "set path=%PATH%;" & Archy & "\IIS Express"
        IE_Bat = "iisexpress /path:" & Application.StartupPath & "\eReturn\Online" & "  " & "/port:8084"
        TempText = Replace(TempText, "HAXH", "%23")
        TempText = Replace(TempText, "ampercent", "%26")
        TempText = Replace(TempText, "Percentage", "%2525")
        TempText = Replace(TempText, "MDASPACE", " ")
        TempText = Replace(TempText, "#", "&")
        Dim webPath As String = Application.StartupPath & "\eReturn\Online\" & TempText
        Dim fi As New System.IO.FileInfo(Application.StartupPath & "\ereturn\Temp.bat")
        ' CreateNew throws if the file exists, so any old batch file is removed first.
        If fi.Exists Then
            fi.Delete()
        End If
        FileStream = New System.IO.FileStream(Application.StartupPath & "\ereturn\Temp.bat", IO.FileMode.CreateNew)
        Dim objReader As System.IO.StreamWriter
        objReader = New System.IO.StreamWriter(FileStream)
        Dim batchline As String = ""
        objReader.WriteLine(Set_Pathh)
        objReader.WriteLine(PathVar)
        objReader.WriteLine(IE_Bat)
        ' Pause holds the console open after IIS Express exits, so its output stays visible.
        objReader.WriteLine("Pause")
        objReader.Close()
        FileStream.Close()
        Dim myProcess2 As Process = System.Diagnostics.Process.Start(Application.StartupPath & "\ereturn\Temp.bat")
        ' The port must match the /port value in the batch file. The browser is started without
        ' waiting for IIS Express to listen.
        Dim IE_Import_Open As String = "http://localhost:8084/" & TempText
        Dim myProcess As Process = System.Diagnostics.Process.Start(IE_Import_Open)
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


        Dim ProName As Object = False

        Do While True
            ProName = False
            Dim processes() As Process
            processes = System.Diagnostics.Process.GetProcesses()
            Dim thread As Process
            For Each thread In processes
                If Mid(thread.MainWindowTitle, 1, Len(name)) = name Then
                    ProName = True
                    Exit For
                End If
            Next

            If ProName = False Then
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
