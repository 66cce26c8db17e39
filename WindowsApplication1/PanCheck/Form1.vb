''' <summary>
''' Steps through portal pages on each DocumentCompleted: the first page clicks the challan element,
''' the second fills the form from the INI file, and any later page shows summary rows.
''' </summary>
Public Class Form1

    Private FirstRun As Boolean = False
    Private SecondRun As Boolean = False
    Private GLDrive As String = "C:\"
    Private FR As Boolean = False


    ''' <summary>
    ''' Reads the folder holding itaxsite.ini from Drive.txt beside the executable.
    ''' </summary>
    Private Sub GetGlDrive()
        Dim GlFile As String = System.Windows.Forms.Application.StartupPath
        If Strings.Right(GlFile, 1) <> "\" Then
            GlFile += "\"
        End If
        GlFile += "Drive.txt"

        Dim fi As New System.IO.FileInfo(GlFile)
        If fi.Exists Then
            Dim aFile As New System.IO.FileStream(GlFile, _
                                                  IO.FileMode.Open)
            Dim sr As New System.IO.StreamReader(aFile)
            ' Each line overwrites the previous one, so the last line is used; an empty trailing
            ' line gives "" and then "\".
            Do While sr.Peek > -1
                Me.GLDrive = sr.ReadLine()
            Loop
            sr.Close()
        Else
            Me.GLDrive = "C:\"
        End If
        ' Ensures a trailing backslash so the file name can be appended: "D:\Data" becomes
        ' "D:\Data\".
        If Strings.Right(GLDrive, 1) <> "\" Then
            GLDrive += "\"
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 0
        GetGlDrive()

        ' Must be set before Navigate so the first completed document takes the click branch.
        FirstRun = True
        Dim ie As New SHDocVw.InternetExplorerClass
        ie.Quit()
        Dim url As String = "https://onlineservices.tin.nsdl.com/etaxnew/tdsnontds.jsp"
        WB1.Navigate(url)

    End Sub

    Private Sub WB1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WB1.DocumentCompleted
        If FirstRun Then
            ' Flags are switched before acting so the page loaded by the click is handled by the
            ' fill branch, and every page after by the summary branch.
            FirstRun = False
            SecondRun = True
            Dim WD As HtmlDocument = WB1.Document
            Dim MyHtmlElement As HtmlElement = WD.GetElementById("280")
            MyHtmlElement.RaiseEvent("OnClick")

        ElseIf SecondRun Then
            SecondRun = False
            GetGlDrive()
            ' GetValue reopens and rescans the file on every call, once per field for each input
            ' element.
            Dim ini As New clsIniFile
            ini.INIFileName = GLDrive & "itaxsite.ini"
            Dim MyHTmlElementCollection As HtmlElementCollection = _
                              WB1.Document.GetElementsByTagName("input")
            ' Search for an element of type 'INPUT'.
            For Each myHTmlElement As HtmlElement In MyHTmlElementCollection
                ' Radio buttons are matched by name and an exact, case-sensitive value; the INI
                ' STATUS and CHTYPE values must equal the option's value attribute.
                If myHTmlElement.GetAttribute("name").Equals("MajorHead") And myHTmlElement.GetAttribute("value").Equals(ini.GetValue("CHALLAN", "STATUS")) Then
                    myHTmlElement.SetAttribute("checked", "Checked")
                End If
                If myHTmlElement.GetAttribute("name").Equals("MinorHead") And myHTmlElement.GetAttribute("value").Equals(ini.GetValue("CHALLAN", "CHTYPE")) Then
                    myHTmlElement.SetAttribute("checked", "Checked")
                End If

                If myHTmlElement.GetAttribute("name").Equals("PAN") Then
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "PAN"))
                End If
                If myHTmlElement.GetAttribute("name").Equals("Add_Line1") Then
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "ADD1"))
                End If
                If myHTmlElement.GetAttribute("name").Equals("Add_Line2") Then
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "ADD2"))
                End If
                If myHTmlElement.GetAttribute("name").Equals("Add_Line3") Then
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "ADD3"))
                End If
                If myHTmlElement.GetAttribute("name").Equals("Add_Line4") Then
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "ADD4"))
                End If
                If myHTmlElement.GetAttribute("name").Equals("Add_Line5") Then
                    ' The fifth address line receives the CITY key.
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "CITY"))
                End If
                If myHTmlElement.GetAttribute("name").Equals("Add_PIN") Then
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "PIN"))
                End If
                If myHTmlElement.GetAttribute("name").Equals("Name") Then
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "NAME"))
                End If
                If myHTmlElement.GetAttribute("name").Equals("Add_EMAIL") Then
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "EMAIL"))
                End If
                If myHTmlElement.GetAttribute("name").Equals("Add_MOBILE") Then
                    myHTmlElement.SetAttribute("value", ini.GetValue("CHALLAN", "MOBILE"))
                End If

            Next myHTmlElement

            Dim selectElements As HtmlElementCollection = _
                            WB1.Document.GetElementsByTagName("select")
            ' Search for an element of type 'SELECT'.
            For Each selectElement As HtmlElement In selectElements
                If selectElement.GetAttribute("name").Equals("AssessYear") Then
                    ' YEAR, STATE and BankNA hold zero-based option indexes, not option text: "0"
                    ' selects the first entry.
                    selectElement.SetAttribute("selectedindex", ini.GetValue("CHALLAN", "YEAR"))
                End If
                If selectElement.GetAttribute("name").Equals("Add_State") Then
                    selectElement.SetAttribute("selectedindex", ini.GetValue("CHALLAN", "STATE"))
                End If
                If selectElement.GetAttribute("name").Equals("BankName_c") Then
                    selectElement.SetAttribute("selectedindex", ini.GetValue("CHALLAN", "BankNA"))
                End If
            Next selectElement

        Else
            ' Hidden on the result page, so only the message boxes show the outcome.
            WB1.Visible = False
            Dim rows As HtmlElementCollection = _
                               WB1.Document.GetElementsByTagName("TR")
            For Each row As HtmlElement In rows
                ' Every row whose text contains "Full" in any case gets its own message box; Mid
                ' from 10 drops the first nine characters.
                If InStr(row.InnerText, "Full", CompareMethod.Text) > 0 Then
                    MsgBox(Mid(row.InnerText, 10))
                End If
            Next


        End If
    End Sub
End Class
