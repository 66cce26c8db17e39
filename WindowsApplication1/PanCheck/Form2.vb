Option Strict Off
Option Explicit On
Imports System.Text.RegularExpressions


Public Class Form2
    Inherits System.Windows.Forms.Form
    Dim FirstRun As Boolean = False
    Dim SecondRun As Boolean = False
    Dim GLDrive As String = "C:\"
    Dim FR As Boolean = False
    Private Sub GetGlDrive()
        Dim strDriveFile As String = Application.StartupPath
        If Microsoft.VisualBasic.Right(strDriveFile, 1) <> "\" Then strDriveFile += "\"
        strDriveFile += "Drive.txt"
        Dim fiDrive As New IO.FileInfo(strDriveFile)
        If fiDrive.Exists = True Then
            Dim fsDrive As New System.IO.FileStream(strDriveFile, System.IO.FileMode.Open)
            Dim SR As New System.IO.StreamReader(fsDrive)
            ' Only the last line of Drive.txt is kept.
            Do While SR.Peek > -1
                GLDrive = SR.ReadLine
            Loop
            SR.Close()
        Else
            GLDrive = "C:\"
        End If
        If Microsoft.VisualBasic.Right(GLDrive, 1) <> "\" Then GLDrive += "\"
    End Sub

    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FirstRun = True
        GetGlDrive()

        Dim objIniFile As New clsIniFile
        Dim strBatFile As String
        Dim Pack As String
        Dim CIN As String

        objIniFile.INIFileName = GLDrive & "itaxsite.ini"
        Label2.Text = objIniFile.GetValue("CHALLAN", "PAN")
        Pack = objIniFile.GetValue("CHALLAN", "PACK")
        CIN = objIniFile.GetValue("CHALLAN", "CIN")
        objIniFile = Nothing

        strBatFile = Application.StartupPath & "\CheckPan.bat"
        Dim fi As New IO.FileInfo(strBatFile)
        ' The batch file must be deleted first because FileMode.CreateNew throws if it exists.
        If fi.Exists = True Then     ' False means file not found
            Kill(strBatFile)
        End If
        Dim fsBat As New System.IO.FileStream(strBatFile, System.IO.FileMode.CreateNew)
        Dim strOPFile As String
        strOPFile = Application.StartupPath & "\a.txt"
        Dim fiResult As New IO.FileInfo(strOPFile)
        ' A leftover a.txt is deleted so a previous result is never shown as this one.
        If fiResult.Exists = True Then Kill(strOPFile)

        Dim swBat As New IO.StreamWriter(fsBat)
        Dim strText As String = ""

        strText = "Java -cp GetPanInfo-Client.jar com.in.service.pan.PanWSClient " & Regex.Replace(Label2.Text, "[^A-Za-z0-9]", "") & " " & Val(Format(Now, "yyyyddHHMM") & "") * 36.799 & ">a.txt"
        swBat.WriteLine("@echo off")
        swBat.WriteLine(strText)
        swBat.Close()
        fsBat.Close()
        ' The batch runs in the program's folder, where a.txt is looked for below.
        Process.Start(New ProcessStartInfo(strBatFile) With {.WorkingDirectory = Application.StartupPath})
        Me.Cursor = Cursors.WaitCursor
        ' Shown before the wait, so the form paints and its Close button answers while it lasts.
        Me.Show()
        'get the status from the txt file

        On Error GoTo Retry
CheckResult:
        If fiResult.Exists = True Then
            ' The result is read from a copy. If a.txt is still held by the Java client, the copy
            ' or open fails, and On Error jumps to Retry.
            FileCopy(Application.StartupPath & "\" & "a.txt", Application.StartupPath & "\" & "b.txt")
            Dim fsResult As New System.IO.FileStream(Replace(strOPFile, "a.txt", "b.txt"), IO.FileMode.Open)
            Dim srResult As New IO.StreamReader(fsResult)
            strText = srResult.ReadToEnd()
            ' An empty file means the client has not written yet, so b.txt is removed and the
            ' check repeats.
            If strText <> "" Then
                Kill(strBatFile)
                MsgBox(Replace(strText, "Error if any:null", ""), MsgBoxStyle.Information, "JALRIVIA PAN Verification")
                End
            Else
                fsResult.Close()
                Kill(Application.StartupPath & "\b.txt")
                GoTo Retry
            End If
            Exit Sub
        End If
Retry:
        fiResult = Nothing
        ' Ends the handling of an error, so a later one jumps to Retry again; then the form's messages
        ' are handled and the check pauses before it repeats.
        On Error GoTo -1
        Application.DoEvents()
        Threading.Thread.Sleep(100)
        ' A fresh FileInfo is needed because FileInfo caches Exists, so the old instance would
        ' never see a.txt appear.
        fiResult = New IO.FileInfo(strOPFile)
        GoTo CheckResult
    End Sub

    Private Sub ButEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButEnd.Click
        End
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
End Class
