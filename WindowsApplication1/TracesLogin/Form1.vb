Imports System.IO

Public Class Form1

    Private KycFormFilled As Boolean = False
    Private FirstRun As Boolean = False
    Private SecondRun As Boolean = False
    Private LoginS As Boolean = False
    Private TempCount As Double = 0

    Dim GLDrive As String = "C:\"

    Public tempPan As String
    Public TempPass As String
    Public TempDOB As String
    Public TempITR As String
    Public TempYr As String
    Public TempFile As String
    Public TempDSC As String
    Public TempDSCFile As String
    Public TempDSCPass As String
    Public Temp44AB As String

    Dim TempTAN As String
    Dim TempUID As String
    Dim TempUPwd As String
    Dim TempWork As String

    Dim TempAckNo As String
    Dim TempChNo As String
    Dim TempChDT As String
    Dim TempChAmt As String
    Dim TempBSR As String

    Dim TempPan1 As String
    Dim TempPan2 As String
    Dim TempPan3 As String

    Dim TempAmt1 As String
    Dim TempAmt2 As String
    Dim TempAmt3 As String

    Private Sub GetGlDrive()
        Dim strfilePath As String
        Dim objFs As FileStream
        Dim objF1 As FileInfo
        Dim objSr As StreamReader

        strfilePath = Application.StartupPath
        If Strings.Right(strfilePath, 1) <> "\" Then
            strfilePath = strfilePath & "\"
        End If
        strfilePath = strfilePath & "Drive.txt"
        ' checks if the file exists prior to running anything so not to give an error
        objF1 = New FileInfo(strfilePath)
        If objF1.Exists Then
            objFs = New FileStream(strfilePath, FileMode.Open)
            objSr = New StreamReader(objFs)
            'Loop til end of file
            Do While objSr.Peek() > -1
                GLDrive = objSr.ReadLine
            Loop
            objSr.Close()
        Else
            GLDrive = "C:\"
        End If
        ' Settings paths are built by appending a file name, so GLDrive must end in a backslash.
        If Strings.Right(GLDrive, 1) <> "\" Then
            GLDrive = GLDrive + "\"
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetGlDrive()

        Dim INI As New clsIniFile : INI.INIFileName = GLDrive + "TDSSite.ini"

        TempTAN = INI.GetValue("JALRIVIA", "TAN")
        TempUID = INI.GetValue("JALRIVIA", "LoginID")
        TempUPwd = INI.GetValue("JALRIVIA", "LoginPWD")
        TempWork = INI.GetValue("JALRIVIA", "Work")

        TempAckNo = INI.GetValue("JALRIVIA", "AckNo")
        TempChNo = INI.GetValue("JALRIVIA", "ChaNo")
        TempChDT = INI.GetValue("JALRIVIA", "ChaDT")
        TempBSR = INI.GetValue("JALRIVIA", "BSRNo")
        TempChAmt = INI.GetValue("JALRIVIA", "ChaAmt")

        TempPan1 = INI.GetValue("JALRIVIA", "Pan1")
        TempPan2 = INI.GetValue("JALRIVIA", "Pan2")
        TempPan3 = INI.GetValue("JALRIVIA", "Pan3")

        TempAmt1 = INI.GetValue("JALRIVIA", "Amt1")
        TempAmt2 = INI.GetValue("JALRIVIA", "Amt2")
        TempAmt3 = INI.GetValue("JALRIVIA", "Amt3")

        ' An empty or missing Work value ends the program before any page loads. Other unmatched
        ' values keep the title "Form1".
        If TempWork = "" Then
            End
        ElseIf TempWork = "Login" Then
            Me.Text = "JALRIVIA TDS Traces Login"
        ElseIf TempWork = "Profile Update" Then
            Me.Text = "JALRIVIA TDS Profile Update"
        End If

        ' Makes the first DocumentCompleted fill the login form.
        FirstRun = True
        Dim IE As New SHDocVw.InternetExplorer()
        IE.Quit()

        Dim str As String = "https://www.tdscpc.gov.in/app/login.xhtml"
        WB1.Navigate(str)

        Exit Sub

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim InputList As HtmlElementCollection = WB1.Document.GetElementsByTagName("input")
        For Each curElement As HtmlElement In InputList
            If curElement.GetAttribute("id") = "captcha" Then
                ' Polled once a second until the user has typed at least 5 characters, ignoring
                ' spaces at either end. Fewer leaves Timer1 running.
                If Len(Trim(curElement.GetAttribute("value"))) >= 5 Then
                    curElement.Focus()
                    SendKeys.Send("{ENTER}")
                    Timer1.Enabled = False

                    Label1.Visible = False
                    Label2.Visible = False
                    Label3.Visible = False
                    Label4.Visible = False
                    Label5.Visible = False
                    Label6.Visible = False
                    Label7.Visible = False

                    Dim PrimaryMonitorSize As Rectangle

                    Me.WindowState = FormWindowState.Maximized
                    PrimaryMonitorSize = Screen.PrimaryScreen.WorkingArea
                    ' Leaves 75 pixels of the working area unused and starts 50 below its top.
                    Me.Height = PrimaryMonitorSize.Height - 75
                    Me.Width = PrimaryMonitorSize.Width
                    Me.Left = 0
                    Me.Top = PrimaryMonitorSize.Top + 50

                    WB1.Height = Me.Height - 50
                    WB1.Width = Me.Width - 50

                    ' Any work other than "Login" goes on to Timer2, including an unrecognised
                    ' value.
                    If TempWork <> "Login" Then
                        Timer2.Enabled = True
                    End If
                End If
                ' Leaves after the captcha field whatever its value, so no later input is checked
                ' on this tick.
                Exit Sub
            End If
        Next
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim x As Integer
        WB1.Visible = False

        Dim IE As New SHDocVw.InternetExplorer()
        IE.Quit()

        ' Only on the portal's root page: 20 Tab presses then Enter, counted from the current
        ' focus. Keystrokes go to whichever window is active, so the form must stay in front.
        If WB1.Document.Url.AbsoluteUri = "https://www.tdscpc.gov.in/app/" Then
            For x = 1 To 20
                SendKeys.Send("{tab}")
            Next
            SendKeys.Send("{ENTER}")
            Timer2.Enabled = False
        Else
            WB1_DocumentTitleChanged(sender, e)
        End If

    End Sub

    Private Sub WB1_DocumentTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WB1.DocumentTitleChanged
        ' TempCount moves 0, 1, 2, so the selects are set only on the first title change that
        ' finds "UploadReturn". Any later call exits here.
        If TempCount = 0 And WB1.Document.GetElementById("UploadReturn") IsNot Nothing Then
            TempCount = TempCount + 1
            Timer2.Enabled = False
            Timer1.Enabled = True
        Else
            Exit Sub
        End If

        If TempCount <> 1 Then
            Exit Sub
        End If

        TempCount = 2

        Dim SelectList As HtmlElementCollection = WB1.Document.GetElementsByTagName("select")
        For Each curElement As HtmlElement In SelectList
            If curElement.GetAttribute("id").Equals("returnType") Then
                curElement.SetAttribute("value", TempITR)
            End If
            If curElement.GetAttribute("id").Equals("finYear") Then
                curElement.SetAttribute("value", TempYr)
            End If
        Next

    End Sub

    Private Sub WB1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WB1.DocumentCompleted

        If FirstRun = True Then
            FirstRun = False
            SecondRun = True
            Dim loginField As HtmlElement = WB1.Document.GetElementById("userId")
            loginField.SetAttribute("value", TempUID)
            ' Only the user ID raises onchange. The password and TAN are set without it.
            loginField.RaiseEvent("onchange")
            loginField = WB1.Document.GetElementById("psw")
            loginField.SetAttribute("value", TempUPwd)
            loginField = WB1.Document.GetElementById("tanpan")
            loginField.SetAttribute("value", TempTAN)
            Dim InputList As HtmlElementCollection = WB1.Document.GetElementsByTagName("input")

            For Each curElement As HtmlElement In InputList
                ' Enter is sent to every submit input, not just the first. Timer1 then waits for
                ' the captcha.
                If curElement.GetAttribute("type") = "submit" Then
                    curElement.Focus()
                    SendKeys.Send("{ENTER}")
                End If
            Next

            Timer1.Enabled = True

        ElseIf TempWork = "Login" Then
            ' For "Login", each later load starts Timer3 for one error check.
            Timer3.Enabled = True
        Else
            If KycFormFilled = False Then

                Dim KycInputList As HtmlElementCollection = WB1.Document.GetElementsByTagName("input")

                If WB1.Document.Url.AbsoluteUri = "https://www.tdscpc.gov.in/app/ded/kyc3form.xhtml" Then
                    ' Set before filling so the form is filled only once per run.
                    KycFormFilled = True

                    For Each curElement As HtmlElement In KycInputList

                        If curElement.GetAttribute("id").Equals("token") Then
                            curElement.SetAttribute("value", TempAckNo)
                        End If
                        If curElement.GetAttribute("id").Equals("bsr") Then
                            curElement.SetAttribute("value", TempBSR)
                        End If
                        If curElement.GetAttribute("id").Equals("dtoftaxdep") Then
                            curElement.SetAttribute("value", TempChDT)
                        End If
                        If curElement.GetAttribute("id").Equals("csn") Then
                            curElement.SetAttribute("value", TempChNo)
                        End If
                        If curElement.GetAttribute("id").Equals("chlnamt") Then
                            curElement.SetAttribute("value", TempChAmt)
                        End If

                        If curElement.GetAttribute("id").Equals("pan1") Then
                            curElement.SetAttribute("value", TempPan1)
                        End If
                        If curElement.GetAttribute("id").Equals("pan2") Then
                            curElement.SetAttribute("value", TempPan2)
                        End If
                        If curElement.GetAttribute("id").Equals("pan3") Then
                            curElement.SetAttribute("value", TempPan3)
                        End If
                        If curElement.GetAttribute("id").Equals("amt1") Then
                            curElement.SetAttribute("value", TempAmt1)
                        End If
                        If curElement.GetAttribute("id").Equals("amt2") Then
                            curElement.SetAttribute("value", TempAmt2)
                        End If
                        If curElement.GetAttribute("id").Equals("amt3") Then
                            curElement.SetAttribute("value", TempAmt3)
                        End If

                    Next

                    ' The inputs are fetched again before looking for the submit button.
                    KycInputList = WB1.Document.GetElementsByTagName("input")
                    For Each curElement As HtmlElement In KycInputList
                        If curElement.GetAttribute("ID").Equals("clickKYC") Then
                            curElement.Focus()
                            SendKeys.Send("{ENTER}")

                            ' Stops all polling once the form is sent. The Exit Sub skips the Tab
                            ' block for this load.
                            Timer1.Enabled = False
                            Timer2.Enabled = False
                            Timer3.Enabled = False

                            Exit Sub
                        End If
                    Next

                End If
            End If

            ' Runs on every later load of this form once KycFormFilled is set, and on the same load if no
            ' "clickKYC" input was found. The 23 Tab presses then Enter depend on the page's focus
            ' order, so a layout change moves the Enter to another control.
            If WB1.Document.Url.AbsoluteUri = "https://www.tdscpc.gov.in/app/ded/kyc3form.xhtml" Then
                Dim x As Integer
                For x = 1 To 23
                    SendKeys.Send("{tab}")
                Next
                SendKeys.Send("{ENTER}")
                WB1.Visible = True
            End If
        End If
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim SpanList As HtmlElementCollection = WB1.Document.GetElementsByTagName("span")
        For Each curElement As HtmlElement In SpanList
            ' A login error summary resets the flags and reruns Form1_Load. That rereads the
            ' settings and logs in again.
            If curElement.GetAttribute("ID").Equals("err_Summary") Then
                FirstRun = True
                SecondRun = False

                Timer1.Enabled = False
                Timer2.Enabled = False
                Timer3.Enabled = False

                Form1_Load(Nothing, Nothing)
                Exit Sub

            End If
        Next

        ' No error on the first tick, so no further checks on this page.
        Timer3.Enabled = False

    End Sub

End Class
