Public Class Form1



    Public Sub TAPAS_ITRV(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        ' The cursor is reset before each message box so the user is not left with a wait cursor.
        Me.Cursor = Cursors.WaitCursor


        Dim Service As New TDSCSI.JALRIVIAService
        Dim Reply() As Byte
        Dim Itax As ItaxLib.ItaxLib
        Dim FileInf As System.IO.FileInfo
        Dim OutStream As IO.FileStream

        ' Any "&" in the password is sent as "%26"; no other character is changed.
        Reply = Service.JALRIVIAGetITRV_New(UserID, Replace(PWD, "&", "%26"), DOB, AssYear, "MDA  GetITRVRcpt")

        ' Replies under 500 bytes are taken as a text message and shown at the end. Only longer
        ' replies are saved and decrypted.
        If Reply.Length < 500 Then
        Else
            FileInf = New IO.FileInfo(TempFile)
            ' FileMode.CreateNew throws if the file exists, so any old copy is removed first.
            If FileInf.Exists = True Then FileInf.Delete()
            OutStream = New IO.FileStream(TempFile, IO.FileMode.CreateNew, IO.FileAccess.Write)
            OutStream.Write(Reply, 0, Reply.Length)
            OutStream.Close()
            Itax = New ItaxLib.ItaxLib
            Dim Outcome As String
            ' The key is the lower-case user ID followed by the DOB without slashes. For example,
            ' ID "AB12" with DOB "01/02/1990" gives "ab1201021990". The result goes to TempFile &
            ' "f".
            Outcome = Itax.DecryptFile(TempFile, TempFile & "f", UserID.ToLower & Replace(DOB, "/", ""))
            If Outcome <> "OK" Then
                Me.Cursor = Cursors.Default
                MsgBox(Outcome)
            Else
                Process.Start(TempFile & "f")
                Me.Cursor = Cursors.Default
            End If
            Itax = Nothing
            End
        End If
        MsgBox(System.Text.Encoding.UTF8.GetString(Reply))
        End

    End Sub
    Public Sub TAPAS_26ASP(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        Me.Cursor = Cursors.WaitCursor

        Dim Service As New TDSCSI.JALRIVIAService
        Dim Reply() As Byte
        Dim Itax As ItaxLib.ItaxLib
        Dim FileInf As System.IO.FileInfo
        Dim OutStream As IO.FileStream

        ' The service gets only the first four characters of AssYear, while the parser supplied
        ' seven.
        Reply = Service.JALRIVIAGet26ASView(UserID, Replace(PWD, "&", "%26"), DOB, Mid(AssYear, 1, 4), "MDA  Get26ASVW")

        If Reply.Length < 500 Then
        Else
            FileInf = New IO.FileInfo(TempFile)
            If FileInf.Exists = True Then FileInf.Delete()
            OutStream = New IO.FileStream(TempFile, IO.FileMode.CreateNew, IO.FileAccess.Write)
            OutStream.Write(Reply, 0, Reply.Length)
            OutStream.Close()
            Itax = New ItaxLib.ItaxLib
            Dim Outcome As String
            ' Unlike the ITRV receipt, this key is the DOB digits alone, e.g. "01/02/1990" gives
            ' "01021990".
            Outcome = Itax.DecryptFile(TempFile, TempFile & "f", Replace(DOB, "/", ""))
            If Outcome <> "OK" Then
                Me.Cursor = Cursors.Default
                MsgBox(Outcome)
            Else
                Process.Start(TempFile & "f")
                Me.Cursor = Cursors.Default
            End If
            Itax = Nothing
            End
        End If
        MsgBox(System.Text.Encoding.UTF8.GetString(Reply))
        End

    End Sub
    Public Sub TAPAS_26AS(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        On Error GoTo Failed
        Dim Service As TDSCSI.JALRIVIAService
        Dim Reply() As Byte

        Dim Itax As ItaxLib.ItaxLib
        Dim FileInf As System.IO.FileInfo
        Dim OutStream As IO.FileStream
        ' The download starts only after the user dismisses this box.
        MsgBox("Press OK to began Downloading File...")
        Dim TriedAgain As Integer
        TriedAgain = 1
        Service = New TDSCSI.JALRIVIAService
Download:
        Reply = Service.JALRIVIAGet26AS(UserID, Replace(PWD, "&", "%26"), DOB, AssYear, "MDA  Get26AS")

        If Reply.Length >= 500 Then GoTo SaveFile
        ' Only a reply starting with this exact text leads to a retry. Any other short reply goes
        ' to ShortReply.
        If Not Mid(System.Text.Encoding.UTF8.GetString(Reply), 1, Len("Error Occured While Resolving Url")) = "Error Occured While Resolving Url" Then GoTo ShortReply
        ' TriedAgain allows exactly one repeat of the call at Download. A second failure leaves the
        ' form open with Close and Connect shown.
        If TriedAgain = 1 Then
            TriedAgain = 2
            GoTo Download
        End If
        Lbl.Text = "Unable to connect www.incometaxindiaefiling.gov.in" & vbCrLf & _
                    "Please try after some time or click on connect button to try connecting through browser.."
        ButClose.Visible = True
        ButConnect.Visible = True
        Exit Sub
ShortReply:
        ' CompareMethod.Text makes the match case-insensitive, and any nonzero position counts as
        ' found.
        If InStr(System.Text.Encoding.UTF8.GetString(Reply), "Invalid Password", CompareMethod.Text) Then
            Lbl.Text = "Password Wrong..."
            ButClose.Visible = True
            Exit Sub
        End If

        MsgBox(System.Text.Encoding.UTF8.GetString(Reply))
        End
Failed:
        ' Error 5 is treated as a connection failure and leaves the form open with Close. Any
        ' other error is shown and the program ends.
        If Err.Number = 5 Then
            Lbl.Text = "Unable to connect www.incometaxindiaefiling.gov.in" & vbCrLf & _
                        "Please check youe Internet.."
            ButClose.Visible = True
            Exit Sub
        End If
        MsgBox(Err.Number & " " & Err.Description)
        End

SaveFile:
        ' Reached only through the GoTo for replies of 500 bytes or more; every block above ends
        ' with Exit Sub or End.
        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        OutStream = New IO.FileStream(TempFile, IO.FileMode.CreateNew, IO.FileAccess.Write)
        OutStream.Write(Reply, 0, Reply.Length)
        OutStream.Close()
        Dim Folder As String
        Folder = ""
        Dim NameStart As Integer
        NameStart = 1
        ' Finds the position just after the last backslash. For "C:\T\a.bin" the loop ends
        ' with NameStart = 6, so Folder = "C:\T\". With no backslash, NameStart stays 1 and Folder is "".
        Do While InStr(NameStart, TempFile, "\", CompareMethod.Text) <> 0
            NameStart = InStr(NameStart, TempFile, "\", CompareMethod.Text)
            NameStart = NameStart + 1
        Loop

        Folder = Mid(TempFile, 1, NameStart - 1)
        Itax = New ItaxLib.ItaxLib
        Dim Outcome As String

        ' Extracts into the folder that holds TempFile, using the DOB digits as the password. "OK"
        ' means success.
        Outcome = Itax.UnZipFiles(TempFile, Folder, Replace(DOB, "/", ""), True)

        If Outcome <> "OK" Then
            MsgBox(Outcome)
        Else
            Lbl.Text = "File Downloaded..."
            MsgBox("File Downloaded...")

        End If
        Itax = Nothing
        End
    End Sub
    Public Sub TAPAS_ACK(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        On Error GoTo Failed
        Dim Service As TDSCSI.JALRIVIAService
        Dim Reply As String
        Dim FileInf As System.IO.FileInfo
        Dim OutStream As IO.FileStream
        Dim Writer As IO.StreamWriter
        MsgBox("Press OK to began Downloading File...")
        Service = New TDSCSI.JALRIVIAService

        ' This reply is a string and is written as text, unlike the byte replies that get
        ' decrypted.
        Reply = Service.JALRIVIAGetACK_New(UserID, Replace(PWD, "&", "%26"), DOB, AssYear, "MDA  GetAck")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        OutStream = New IO.FileStream(TempFile, IO.FileMode.CreateNew)
        Writer = New System.IO.StreamWriter(OutStream)
        Writer.Write(Reply)
        ' Closing the writer flushes it and also closes OutStream.
        Writer.Close()
        OutStream.Close()
        End
' Any error is shown, then the program ends.
Failed:
        MsgBox(Err.Number & " " & Err.Description)
        End

    End Sub
    Public Sub TAPAS_HIST(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        Dim Service As TDSCSI.JALRIVIAService
        Dim Reply As String
        Dim FileInf As System.IO.FileInfo
        Dim OutStream As IO.FileStream
        Dim Writer As IO.StreamWriter

        Service = New TDSCSI.JALRIVIAService

        ' The refund-status call takes no assessment year.
        Reply = Service.JALRIVIAGetRefundStatus(UserID, Replace(PWD, "&", "%26"), DOB, "MDA  GetRfdStats")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        OutStream = New IO.FileStream(TempFile, IO.FileMode.CreateNew)
        Writer = New System.IO.StreamWriter(OutStream)
        Writer.Write(Reply)
        Writer.Close()
        OutStream.Close()
        End

    End Sub
    Public Sub TAPAS_CAList(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal TempFile As String)
        Dim Service As TDSCSI.JALRIVIAService
        Dim Reply As String
        Dim FileInf As System.IO.FileInfo
        Dim OutStream As IO.FileStream
        Dim Writer As IO.StreamWriter

        Service = New TDSCSI.JALRIVIAService

        Reply = Service.JALRIVIAGetCAList(UserID, Replace(PWD, "&", "%26"), DOB, "MDA  GetCALIST")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        OutStream = New IO.FileStream(TempFile, IO.FileMode.CreateNew)
        Writer = New System.IO.StreamWriter(OutStream)
        Writer.Write(Reply)
        Writer.Close()
        OutStream.Close()
        End

    End Sub
    Public Sub TAPAS_ClientList(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal TempFile As String)
        Dim Service As TDSCSI.JALRIVIAService
        Dim Reply As String
        Dim FileInf As System.IO.FileInfo
        Dim OutStream As IO.FileStream
        Dim Writer As IO.StreamWriter

        Service = New TDSCSI.JALRIVIAService

        Reply = Service.JALRIVIAGetCAClientList(UserID, Replace(PWD, "&", "%26"), DOB, "MDA  GetCAClientLIST")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        OutStream = New IO.FileStream(TempFile, IO.FileMode.CreateNew)
        Writer = New System.IO.StreamWriter(OutStream)
        Writer.Write(Reply)
        Writer.Close()
        OutStream.Close()
        End

    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.WindowState = FormWindowState.Normal
        Lbl.Text = "Connecting to www.incometaxindiaefiling.gov.in" & vbCrLf & _
                    "Please wait..."

        ' Argument 0 is the parameter string, argument 1 the file path and argument 2 the mode.
        ' All three must be present, or Item(2) throws before any work starts.
        If My.Application.CommandLineArgs.Item(2) = "FT_CHV" Then
            Lbl.Text = "Connecting to Tin.nsdl.in" & vbCrLf & _
            "Please wait..."
        End If

        Dim CL As String
        Dim UserID As String
        Dim PWD As String
        Dim DOB As String
        Dim AssYear As String

        CL = My.Application.CommandLineArgs.Item(0)
        If My.Application.CommandLineArgs.Item(2) = "IT_ACK" Then
            ' Each field is a fixed-width slice after its marker: 10 characters of user ID after
            ' "?P=" and 10 of DOB after "#DOB=". If a marker is absent, InStr returns 0 and the
            ' slice starts at character 3 or 5 of CL instead.
            UserID = Mid(CL, InStr(CL, "?P=", CompareMethod.Binary) + 3, 10)
            DOB = Mid(CL, InStr(CL, "#DOB=", CompareMethod.Binary) + 5, 10)
            AssYear = Mid(CL, InStr(CL, "#AYR=", CompareMethod.Binary) + 5, 7)
            ' The password is everything after "#Pas=", so that marker must come last in the
            ' parameter string. The caller spells "%" and "&" as these two tokens, and they are
            ' turned back into the characters here.
            PWD = Replace(Replace(Mid(CL, InStr(CL, "#Pas=", CompareMethod.Binary) + 5), "PercenTage", "%"), "AmperCent", "&")
            Call TAPAS_ACK(UserID, PWD, DOB, AssYear, My.Application.CommandLineArgs.Item(1))
        ElseIf My.Application.CommandLineArgs.Item(2) = "IT_26AS" Then
            UserID = Mid(CL, InStr(CL, "?P=", CompareMethod.Binary) + 3, 10)
            DOB = Mid(CL, InStr(CL, "#DOB=", CompareMethod.Binary) + 5, 10)
            ' The 26AS call takes four characters of the assessment year, unlike the seven read
            ' for the other modes.
            AssYear = Mid(CL, InStr(CL, "#AYR=", CompareMethod.Binary) + 5, 4)
            PWD = Replace(Replace(Mid(CL, InStr(CL, "#Pas=", CompareMethod.Binary) + 5), "PercenTage", "%"), "AmperCent", "&")
            Call TAPAS_26AS(UserID, PWD, DOB, AssYear, My.Application.CommandLineArgs.Item(1))
        ElseIf My.Application.CommandLineArgs.Item(2) = "IT_ITRV" Then
            UserID = Mid(CL, InStr(CL, "?P=", CompareMethod.Binary) + 3, 10)
            DOB = Mid(CL, InStr(CL, "#DOB=", CompareMethod.Binary) + 5, 10)
            AssYear = Mid(CL, InStr(CL, "#AYR=", CompareMethod.Binary) + 5, 7)
            PWD = Replace(Replace(Mid(CL, InStr(CL, "#Pas=", CompareMethod.Binary) + 5), "PercenTage", "%"), "AmperCent", "&")
            Call TAPAS_ITRV(UserID, PWD, DOB, AssYear, My.Application.CommandLineArgs.Item(1))
        ElseIf My.Application.CommandLineArgs.Item(2) = "IT_HIST" Then
            UserID = Mid(CL, InStr(CL, "?P=", CompareMethod.Binary) + 3, 10)
            DOB = Mid(CL, InStr(CL, "#DOB=", CompareMethod.Binary) + 5, 10)
            AssYear = Mid(CL, InStr(CL, "#AYR=", CompareMethod.Binary) + 5, 7)
            PWD = Replace(Replace(Mid(CL, InStr(CL, "#Pas=", CompareMethod.Binary) + 5), "PercenTage", "%"), "AmperCent", "&")
            Call TAPAS_HIST(UserID, PWD, DOB, AssYear, My.Application.CommandLineArgs.Item(1))
        ElseIf My.Application.CommandLineArgs.Item(2) = "IT_CALIST" Then
            UserID = Mid(CL, InStr(CL, "?P=", CompareMethod.Binary) + 3, 10)
            DOB = Mid(CL, InStr(CL, "#DOB=", CompareMethod.Binary) + 5, 10)
            PWD = Replace(Replace(Mid(CL, InStr(CL, "#Pas=", CompareMethod.Binary) + 5), "PercenTage", "%"), "AmperCent", "&")
            Call TAPAS_CAList(UserID, PWD, DOB, My.Application.CommandLineArgs.Item(1))
        ElseIf My.Application.CommandLineArgs.Item(2) = "IT_CLIENTLIST" Then
            UserID = Mid(CL, InStr(CL, "?P=", CompareMethod.Binary) + 3, 10)
            DOB = Mid(CL, InStr(CL, "#DOB=", CompareMethod.Binary) + 5, 10)
            PWD = Replace(Replace(Mid(CL, InStr(CL, "#Pas=", CompareMethod.Binary) + 5), "PercenTage", "%"), "AmperCent", "&")
            Call TAPAS_ClientList(UserID, PWD, DOB, My.Application.CommandLineArgs.Item(1))
        ElseIf My.Application.CommandLineArgs.Item(2) = "IT_26ASP" Then
            UserID = Mid(CL, InStr(CL, "?P=", CompareMethod.Binary) + 3, 10)
            DOB = Mid(CL, InStr(CL, "#DOB=", CompareMethod.Binary) + 5, 10)
            AssYear = Mid(CL, InStr(CL, "#AYR=", CompareMethod.Binary) + 5, 7)
            PWD = Replace(Replace(Mid(CL, InStr(CL, "#Pas=", CompareMethod.Binary) + 5), "PercenTage", "%"), "AmperCent", "&")
            Call TAPAS_26ASP(UserID, PWD, DOB, AssYear, My.Application.CommandLineArgs.Item(1))
        ElseIf My.Application.CommandLineArgs.Item(2) = "FT_CHV" Then
            Dim TempTAN As String
            Dim TempFrom As String
            Dim TempTo As String
            ' TAN is the 10 characters after "?T=". The from and to values are 8 characters each
            ' after "#FD=" and "#TD=".
            TempTAN = Mid(CL, InStr(CL, "?T=", CompareMethod.Binary) + 3, 10)
            TempFrom = Mid(CL, InStr(CL, "#FD=", CompareMethod.Binary) + 4, 8)
            TempTo = Mid(CL, InStr(CL, "#TD=", CompareMethod.Binary) + 4, 8)
            Call TAPAS_FT_CHV(TempTAN, TempFrom, TempTo, My.Application.CommandLineArgs.Item(1))
        ElseIf My.Application.CommandLineArgs.Item(2) = "FT_RECT" Then
            Dim TempTAN As String
            Dim TempACK As String
            TempTAN = Mid(CL, InStr(CL, "?T=", CompareMethod.Binary) + 3, 10)
            ' Everything after "#FD=" is passed on as the acknowledgement number.
            TempACK = Mid(CL, InStr(CL, "#FD=", CompareMethod.Binary) + 4)
            Call TAPAS_FT_RECT(TempTAN, TempACK, My.Application.CommandLineArgs.Item(1))
        End If


    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Close ends the program at once.
    ''' </summary>
    Private Sub ButClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButClose.Click
        End
    End Sub


    Private Sub Lbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lbl.Click

    End Sub

    Private Sub ButConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButConnect.Click
        Process.Start("www.incometaxindiaefiling.gov.in")
    End Sub

    Public Sub TAPAS_FT_CHV(ByVal TempTAN As String, ByVal TempFrom As String, ByVal TempTo As String, ByVal TempFile As String)
        On Error GoTo Failed
        Dim Service As TDSCSI.JALRIVIAService
        Dim Reply As String
        Dim FileInf As System.IO.FileInfo
        Dim OutStream As IO.FileStream
        Dim Writer As IO.StreamWriter
        Service = New TDSCSI.JALRIVIAService
        Dim RequestText As String

        Dim InStream As IO.FileStream
        Dim Reader As IO.StreamReader
        ' In this mode TempFile is an input. Its text is sent with the request, and the reply is
        ' written beside it.
        InStream = New IO.FileStream(TempFile, IO.FileMode.Open, IO.FileAccess.Read)
        Reader = New IO.StreamReader(InStream)
        RequestText = Reader.ReadToEnd
        Reader.Close()
        InStream.Close()

        ' Drops the final character, so the file must hold at least one character.
        RequestText = Mid(RequestText, 1, Len(RequestText) - 1)
        Reply = Service.TANBasedViewChallan(TempTAN, TempFrom, TempTo, RequestText, "MDA  TanBasedViewChallanDetails")

        ' Writing to TempFile & "a" keeps the input file intact.
        FileInf = New IO.FileInfo(TempFile & "a")
        If FileInf.Exists = True Then FileInf.Delete()
        OutStream = New IO.FileStream(TempFile & "a", IO.FileMode.CreateNew, IO.FileAccess.Write)
        Writer = New System.IO.StreamWriter(OutStream)
        Writer.Write(Reply)
        Writer.Close()
        OutStream.Close()

        End

        Exit Sub
Failed:
        If Err.Number = 5 Then
            Lbl.Text = "Unable to connect tin.nsdl.in" & vbCrLf & _
                        "Please check youe Internet.."
            ButClose.Visible = True
            Exit Sub
        End If
        MsgBox(Err.Number & " " & Err.Description)
        End

    End Sub
    Public Sub TAPAS_FT_RECT(ByVal TempTAN As String, ByVal TempACK As String, ByVal TempFile As String)
        On Error GoTo Failed
        Dim Service As TDSCSI.JALRIVIAService
        Dim Reply As String
        Dim FileInf As System.IO.FileInfo
        Dim OutStream As IO.FileStream
        Dim Writer As IO.StreamWriter
        Service = New TDSCSI.JALRIVIAService

        Reply = Service.JALRIVIAGetRRNReceipt(TempTAN, TempACK, "MDA  GetRRNRcptNo")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        OutStream = New IO.FileStream(TempFile, IO.FileMode.CreateNew, IO.FileAccess.Write)
        Writer = New System.IO.StreamWriter(OutStream)
        Writer.Write(Reply)
        Writer.Close()
        OutStream.Close()

        End

        Exit Sub
Failed:
        If Err.Number = 5 Then
            Lbl.Text = "Unable to connect tin.nsdl.in" & vbCrLf & _
                        "Please check youe Internet.."
            ButClose.Visible = True
            Exit Sub
        End If
        MsgBox(Err.Number & " " & Err.Description)
        End

    End Sub

End Class
