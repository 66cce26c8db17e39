Imports System.IO
Imports SHDocVw

Public Class Form1
    Dim FirstRun As Boolean = False
    Dim SecondRun As Boolean = False
    Dim GLDrive As String = "C:\"
    Private Sub GetGlDrive()
        Dim strPath As String = Application.StartupPath
        If Strings.Right(strPath, 1) <> "\" Then strPath = strPath & "\"
        strPath = strPath & "Drive.txt"
        Dim info As New System.IO.FileInfo(strPath)
        If info.Exists Then
            Dim fs As IO.FileStream = New IO.FileStream(strPath, IO.FileMode.Open)
            Dim sr As IO.StreamReader = New IO.StreamReader(fs)
            Do While sr.Peek() > -1
                ' Only the last line of Drive.txt is kept. A file with no lines leaves the earlier
                ' value in place.
                GLDrive = sr.ReadLine
            Loop
            sr.Close()
        Else
            GLDrive = "C:\"
        End If
        ' For example, "D:" becomes "D:\", so the settings path becomes "D:\TDSsite.ini".
        If Strings.Right(GLDrive, 1) <> "\" Then GLDrive = GLDrive & "\"
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MyWorkArea As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
        ' For example, a 1040-pixel-high working area gives a 965-pixel-high form. The browser is
        ' kept 50 pixels smaller than the form in each direction.
        Me.Height = MyWorkArea.Height - 75
        Me.Width = MyWorkArea.Width - 350
        Me.Left = 0
        GetGlDrive()
        Me.Top = MyWorkArea.Top + 50
        WB1.Height = Me.Height - 50
        WB1.Width = Me.Width - 50
        ' Must be set before Navigate so that the first DocumentCompleted runs the click stage.
        FirstRun = True
        Dim objIE As SHDocVw.InternetExplorerClass = New SHDocVw.InternetExplorerClass
        objIE.Quit()

        Dim sNavUrl As String = "https://onlineservices.tin.nsdl.com/etaxnew/tdsnontds.jsp"
        WB1.Navigate(sNavUrl)

    End Sub

    ''' <summary>
    ''' Runs in two stages. The first page load clicks the challan choice, and the page that loads
    ''' next is filled from the settings. Later loads do nothing because both flags are then False.
    ''' </summary>
    Private Sub WB1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WB1.DocumentCompleted
        ' A missing element or attribute is skipped silently. If the click target is absent,
        ' SecondRun is still set, so the next loaded page gets filled anyway.
        On Error Resume Next
        Dim document As HtmlDocument
        'Selecting challan 281
        If FirstRun Then
            FirstRun = False
            SecondRun = True
            document = WB1.Document
            Dim element As HtmlElement = document.GetElementById("281")
            element.RaiseEvent("OnClick")

        ElseIf SecondRun Then
            SecondRun = False
            ' Must run before the path is built, since it sets GLDrive.
            Call GetGlDrive()
            Dim INI As New clsIniFile
            INI.INIFileName = GLDrive & "TDSsite.ini"
            Dim coll As HtmlElementCollection = WB1.Document.GetElementsByTagName("input")
            For Each current As HtmlElement In coll
                ' Radio buttons are checked only when the page value equals the setting exactly,
                ' including case.
                If current.GetAttribute("name").Equals("MajorHead") And current.GetAttribute("value").Equals(INI.GetValue("CHALLAN", "STATUS")) Then
                    current.SetAttribute("checked", "Checked")
                End If
                If current.GetAttribute("name").Equals("MinorHead") And current.GetAttribute("value").Equals(INI.GetValue("CHALLAN", "CHTYPE")) Then
                    current.SetAttribute("checked", "Checked")
                End If
                If current.GetAttribute("name").Equals("TAN") Then
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "TAN"))
                End If

                If current.GetAttribute("name").Equals("Add_Line1") Then
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "ADD1"))
                End If
                If current.GetAttribute("name").Equals("Add_Line2") Then
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "ADD2"))
                End If
                If current.GetAttribute("name").Equals("Add_Line3") Then
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "ADD3"))
                End If
                If current.GetAttribute("name").Equals("Add_Line4") Then
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "ADD4"))
                End If
                If current.GetAttribute("name").Equals("Add_Line5") Then
                    ' The fifth address line takes the CITY setting.
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "CITY"))
                End If
                If current.GetAttribute("name").Equals("Add_PIN") Then
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "PIN"))
                End If
                If current.GetAttribute("name").Equals("Name") Then
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "NAME"))
                End If
                If current.GetAttribute("name").Equals("Add_EMAIL") Then
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "EMAIL"))
                End If
                ' The mobile field is left untouched when no number is set.
                If current.GetAttribute("name").Equals("Add_MOBILE") And INI.GetValue("CHALLAN", "MOBILE") <> "" Then
                    current.SetAttribute("value", INI.GetValue("CHALLAN", "MOBILE"))
                End If

            Next

            coll = WB1.Document.GetElementsByTagName("select")
            For Each current As HtmlElement In coll
                If current.GetAttribute("name").Equals("AssessYear") Then
                    ' YEAR is 1-based, so YEAR=3 selects index 2. A missing value gives Val("") =
                    ' 0 and an index of -1.
                    current.SetAttribute("selectedindex", Val(INI.GetValue("CHALLAN", "YEAR") & "") - 1)
                End If
                If current.GetAttribute("name").Equals("Add_State") Then
                    ' STATE is used directly as a 0-based index, so a missing value selects the
                    ' first entry.
                    current.SetAttribute("selectedindex", Val(INI.GetValue("CHALLAN", "STATE") & ""))
                End If

            Next
        End If
    End Sub

End Class
