Public Class Form1



    Public Sub TAPAS_ITRV(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        ' The cursor is reset before each message box so the user is not left with a wait cursor.
        Me.Cursor = Cursors.WaitCursor


        Dim V1 As New TDSCSI.JALRIVIAService
        Dim B() As Byte
        Dim Cl As ItaxLib.ItaxLib
        Dim FileInf As System.IO.FileInfo
        Dim F1 As IO.FileStream

        ' Any "&" in the password is sent as "%26"; no other character is changed.
        B = V1.JALRIVIAGetITRV_New(UserID, Replace(PWD, "&", "%26"), DOB, AssYear, "MDA  GetITRVRcpt")

        ' Replies under 500 bytes are taken as a text message and shown at the end. Only longer
        ' replies are saved and decrypted.
        If B.Length < 500 Then
        Else
            FileInf = New IO.FileInfo(TempFile)
            ' FileMode.CreateNew throws if the file exists, so any old copy is removed first.
            If FileInf.Exists = True Then FileInf.Delete()
            F1 = New IO.FileStream(TempFile, IO.FileMode.CreateNew, IO.FileAccess.Write)
            F1.Write(B, 0, B.Length)
            F1.Close()
            Dim ff As Integer
            Dim FFL As String
            FFL = ""
            ff = 1
            ' Finds the position just after the last backslash. For "C:\T\a.bin" the loop ends
            ' with ff = 6, so FFL = "C:\T\". With no backslash, ff stays 1 and FFL is "".
            Do While InStr(ff, TempFile, "\", CompareMethod.Text) <> 0
                ff = InStr(ff, TempFile, "\", CompareMethod.Text)
                ff = ff + 1
            Loop

            FFL = Mid(TempFile, 1, ff - 1)
            Cl = New ItaxLib.ItaxLib
            Dim VV As String
            ' The key is the lower-case user ID followed by the DOB without slashes. For example,
            ' ID "AB12" with DOB "01/02/1990" gives "ab1201021990". The result goes to TempFile &
            ' "f".
            VV = Cl.DecryptFile(TempFile, TempFile & "f", UserID.ToLower & Replace(DOB, "/", ""))
            If VV <> "OK" Then
                Me.Cursor = Cursors.Default
                MsgBox(VV)
            Else
                Process.Start(TempFile & "f")
                Me.Cursor = Cursors.Default
            End If
            Cl = Nothing
            End
        End If
        MsgBox(System.Text.Encoding.UTF8.GetString(B))
        End

    End Sub
    Public Sub TAPAS_26ASP(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        Me.Cursor = Cursors.WaitCursor

        Dim V1 As New TDSCSI.JALRIVIAService
        Dim B() As Byte
        Dim Cl As ItaxLib.ItaxLib
        Dim FileInf As System.IO.FileInfo
        Dim F1 As IO.FileStream

        ' The service gets only the first four characters of AssYear, while the parser supplied
        ' seven.
        B = V1.JALRIVIAGet26ASView(UserID, Replace(PWD, "&", "%26"), DOB, Mid(AssYear, 1, 4), "MDA  Get26ASVW")

        If B.Length < 500 Then
        Else
            FileInf = New IO.FileInfo(TempFile)
            If FileInf.Exists = True Then FileInf.Delete()
            F1 = New IO.FileStream(TempFile, IO.FileMode.CreateNew, IO.FileAccess.Write)
            F1.Write(B, 0, B.Length)
            F1.Close()
            Dim ff As Integer
            Dim FFL As String
            FFL = ""
            ff = 1
            Do While InStr(ff, TempFile, "\", CompareMethod.Text) <> 0
                ff = InStr(ff, TempFile, "\", CompareMethod.Text)
                ff = ff + 1
            Loop

            FFL = Mid(TempFile, 1, ff - 1)
            Cl = New ItaxLib.ItaxLib
            Dim VV As String
            ' Unlike the ITRV receipt, this key is the DOB digits alone, e.g. "01/02/1990" gives
            ' "01021990".
            VV = Cl.DecryptFile(TempFile, TempFile & "f", Replace(DOB, "/", ""))
            If VV <> "OK" Then
                Me.Cursor = Cursors.Default
                MsgBox(VV)
            Else
                Process.Start(TempFile & "f")
                Me.Cursor = Cursors.Default
            End If
            Cl = Nothing
            End
        End If
        MsgBox(System.Text.Encoding.UTF8.GetString(B))
        End

    End Sub
    Public Sub TAPAS_26AS(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        On Error GoTo L1
        Dim V1 As TDSCSI.JALRIVIAService
        Dim B() As Byte

        Dim A As ItaxLib.ItaxLib
        Dim FileInf As System.IO.FileInfo
        Dim F1 As IO.FileStream
        ' The download starts only after the user dismisses this box.
        MsgBox("Press OK to began Downloading File...")
        Dim TriedAgain As Integer
        TriedAgain = 1
        V1 = New TDSCSI.JALRIVIAService
5:
        B = V1.JALRIVIAGet26AS(UserID, Replace(PWD, "&", "%26"), DOB, AssYear, "MDA  Get26AS")

        If B.Length >= 500 Then GoTo LLL
10:
        ' Only a reply starting with this exact text leads to a retry. Any other short reply goes
        ' to L0.
        If Not Mid(System.Text.Encoding.UTF8.GetString(B), 1, Len("Error Occured While Resolving Url")) = "Error Occured While Resolving Url" Then GoTo L0
        ' TriedAgain allows exactly one repeat of the call at label 5. A second failure leaves the
        ' form open with Close and Connect shown.
        If TriedAgain = 1 Then
            TriedAgain = 2
            GoTo 5
        End If
        Lbl.Text = "Unable to connect www.incometaxindiaefiling.gov.in" & vbCrLf & _
                    "Please try after some time or click on connect button to try connecting through browser.."
        Button1.Visible = True
        Button2.Visible = True
        Exit Sub
L0:
        ' CompareMethod.Text makes the match case-insensitive, and any nonzero position counts as
        ' found.
        If InStr(System.Text.Encoding.UTF8.GetString(B), "Invalid Password", CompareMethod.Text) Then
            Lbl.Text = "Password Wrong..."
            Button1.Visible = True
            Exit Sub
        End If

        MsgBox(System.Text.Encoding.UTF8.GetString(B))
        End
L1:
        ' Error 5 is treated as a connection failure and leaves the form open with Close. Any
        ' other error is shown and the program ends.
        If Err.Number = 5 Then
            Lbl.Text = "Unable to connect www.incometaxindiaefiling.gov.in" & vbCrLf & _
                        "Please check youe Internet.."
            Button1.Visible = True
            Exit Sub
        End If
        MsgBox(Err.Number & " " & Err.Description)
        End

LLL:
        ' Reached only through the GoTo for replies of 500 bytes or more; every block above ends
        ' with Exit Sub or End.
        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        F1 = New IO.FileStream(TempFile, IO.FileMode.CreateNew, IO.FileAccess.Write)
        F1.Write(B, 0, B.Length)
        F1.Close()
        Dim FFL As String
        FFL = ""
        Dim ff As Integer
        ff = 1
        Do While InStr(ff, TempFile, "\", CompareMethod.Text) <> 0
            ff = InStr(ff, TempFile, "\", CompareMethod.Text)
            ff = ff + 1
        Loop

        FFL = Mid(TempFile, 1, ff - 1)
        A = New ItaxLib.ItaxLib
        Dim VV As String

        ' Extracts into the folder that holds TempFile, using the DOB digits as the password. "OK"
        ' means success.
        VV = A.UnZipFiles(TempFile, FFL, Replace(DOB, "/", ""), True)

        If VV <> "OK" Then
            MsgBox(VV)
        Else
            Lbl.Text = "File Downloaded..."
            MsgBox("File Downloaded...")

        End If
        A = Nothing
        End
    End Sub
    Public Sub TAPAS_WebsErvice(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        On Error GoTo L0
        Dim V1 As TDSCSI.JALRIVIAService
        Dim B As String
        Dim FileInf As System.IO.FileInfo
        Dim F1 As IO.FileStream
        Dim W1 As IO.StreamWriter
        Dim TriedAgain As Integer
        TriedAgain = 1
        MsgBox("Press OK to began Downloading File...")
        V1 = New TDSCSI.JALRIVIAService

        ' This reply is a string and is written as text, unlike the byte replies that get
        ' decrypted.
        B = V1.JALRIVIAGetACK_New(UserID, Replace(PWD, "&", "%26"), DOB, AssYear, "MDA  GetAck")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        F1 = New IO.FileStream(TempFile, IO.FileMode.CreateNew)
        W1 = New System.IO.StreamWriter(F1)
        W1.Write(B)
        ' Closing the writer flushes it and also closes F1.
        W1.Close()
        F1.Close()
        End
' Any error is shown, then the program ends.
L0:
        MsgBox(Err.Number & " " & Err.Description)
        End

    End Sub
    Public Sub TAPAS_WebsErvice1(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal AssYear As String, ByVal TempFile As String)
        Dim V1 As TDSCSI.JALRIVIAService
        Dim B As String
        Dim FileInf As System.IO.FileInfo
        Dim F1 As IO.FileStream
        Dim W1 As IO.StreamWriter

        V1 = New TDSCSI.JALRIVIAService

        ' The refund-status call takes no assessment year.
        B = V1.JALRIVIAGetRefundStatus(UserID, Replace(PWD, "&", "%26"), DOB, "MDA  GetRfdStats")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        F1 = New IO.FileStream(TempFile, IO.FileMode.CreateNew)
        W1 = New System.IO.StreamWriter(F1)
        W1.Write(B)
        W1.Close()
        F1.Close()
        End

    End Sub
    Public Sub TAPAS_CAList(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal TempFile As String)
        Dim V1 As TDSCSI.JALRIVIAService
        Dim B As String
        Dim FileInf As System.IO.FileInfo
        Dim F1 As IO.FileStream
        Dim W1 As IO.StreamWriter

        V1 = New TDSCSI.JALRIVIAService

        B = V1.JALRIVIAGetCAList(UserID, Replace(PWD, "&", "%26"), DOB, "MDA  GetCALIST")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        F1 = New IO.FileStream(TempFile, IO.FileMode.CreateNew)
        W1 = New System.IO.StreamWriter(F1)
        W1.Write(B)
        W1.Close()
        F1.Close()
        End

    End Sub
    Public Sub TAPAS_ClientList(ByVal UserID As String, ByVal PWD As String, ByVal DOB As String, ByVal TempFile As String)
        Dim V1 As TDSCSI.JALRIVIAService
        Dim B As String
        Dim FileInf As System.IO.FileInfo
        Dim F1 As IO.FileStream
        Dim W1 As IO.StreamWriter

        V1 = New TDSCSI.JALRIVIAService

        B = V1.JALRIVIAGetCAClientList(UserID, Replace(PWD, "&", "%26"), DOB, "MDA  GetCAClientLIST")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        F1 = New IO.FileStream(TempFile, IO.FileMode.CreateNew)
        W1 = New System.IO.StreamWriter(F1)
        W1.Write(B)
        W1.Close()
        F1.Close()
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
            Call TAPAS_WebsErvice(UserID, PWD, DOB, AssYear, My.Application.CommandLineArgs.Item(1))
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
            Call TAPAS_WebsErvice1(UserID, PWD, DOB, AssYear, My.Application.CommandLineArgs.Item(1))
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
            Dim TempFrom As String
            TempTAN = Mid(CL, InStr(CL, "?T=", CompareMethod.Binary) + 3, 10)
            ' Everything after "#FD=" is passed on as the acknowledgement number.
            TempFrom = Mid(CL, InStr(CL, "#FD=", CompareMethod.Binary) + 4)
            Call TAPAS_FT_RECT(TempTAN, TempFrom, My.Application.CommandLineArgs.Item(1))
        End If


    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Close ends the program at once.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub


    Private Sub Lbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lbl.Click

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Process.Start("www.incometaxindiaefiling.gov.in")
    End Sub

    Public Sub TAPAS_FT_CHV(ByVal TempTAN As String, ByVal TempFrom As String, ByVal TempTo As String, ByVal TempFile As String)
        On Error GoTo L0
        Dim V1 As TDSCSI.JALRIVIAService
        Dim B As String
        Dim FileInf As System.IO.FileInfo
        Dim F1 As IO.FileStream
        Dim W1 As IO.StreamWriter
        Dim TriedAgain As Integer
        TriedAgain = 1
        V1 = New TDSCSI.JALRIVIAService
        Dim TDC As String

        Dim HND2 As IO.FileStream
        Dim HND1 As IO.StreamReader
        ' In this mode TempFile is an input. Its text is sent with the request, and the reply is
        ' written beside it.
        HND2 = New IO.FileStream(TempFile, IO.FileMode.Open, IO.FileAccess.Read)
        HND1 = New IO.StreamReader(HND2)
        TDC = HND1.ReadToEnd
        HND1.Close()
        HND2.Close()

        ' Drops the final character, so the file must hold at least one character.
        TDC = Mid(TDC, 1, Len(TDC) - 1)
5:
        B = V1.TANBasedViewChallan(TempTAN, TempFrom, TempTo, TDC, "MDA  TanBasedViewChallanDetails")

        ' Writing to TempFile & "a" keeps the input file intact.
        FileInf = New IO.FileInfo(TempFile & "a")
        If FileInf.Exists = True Then FileInf.Delete()
        F1 = New IO.FileStream(TempFile & "a", IO.FileMode.CreateNew, IO.FileAccess.Write)
        W1 = New System.IO.StreamWriter(F1)
        W1.Write(B)
        W1.Close()
        F1.Close()

        End

        Exit Sub
L0:
        If Err.Number = 5 Then
            Lbl.Text = "Unable to connect tin.nsdl.in" & vbCrLf & _
                        "Please check youe Internet.."
            Button1.Visible = True
            Exit Sub
        End If
        MsgBox(Err.Number & " " & Err.Description)
        End

    End Sub
    Public Sub TAPAS_FT_RECT(ByVal TempTAN As String, ByVal TempACK As String, ByVal TempFile As String)
        On Error GoTo L0
        Dim V1 As TDSCSI.JALRIVIAService
        Dim B As String
        Dim FileInf As System.IO.FileInfo
        Dim F1 As IO.FileStream
        Dim W1 As IO.StreamWriter
        Dim TriedAgain As Integer
        TriedAgain = 1
        V1 = New TDSCSI.JALRIVIAService

5:
        B = V1.JALRIVIAGetRRNReceipt(TempTAN, TempACK, "MDA  GetRRNRcptNo")

        FileInf = New IO.FileInfo(TempFile)
        If FileInf.Exists = True Then FileInf.Delete()
        F1 = New IO.FileStream(TempFile, IO.FileMode.CreateNew, IO.FileAccess.Write)
        W1 = New System.IO.StreamWriter(F1)
        W1.Write(B)
        W1.Close()
        F1.Close()

        End

        Exit Sub
L0:
        If Err.Number = 5 Then
            Lbl.Text = "Unable to connect tin.nsdl.in" & vbCrLf & _
                        "Please check youe Internet.."
            Button1.Visible = True
            Exit Sub
        End If
        MsgBox(Err.Number & " " & Err.Description)
        End

    End Sub

End Class
