' Stand-in for the maker's SOAP service (lanlefen.in JALRIVIAService): answers the calls of ServiceClient's
' proxy over HTTP on this machine, from accounts.csv (PAN, password, DOB, name, CA),
' challans.csv (TAN, date ddMMyyyy, BSR, serial, amount) and receipts.csv (TAN, receipt number, form,
' financial year, quarter, date filed). Files are zipped or PDF-protected
' with the passwords ServiceClient opens them with.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

Module Program
    Private ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    Sub Main(ByVal args() As String)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://localhost:" & If(args.Length > 0, args(0), "8090") & "/")
        listener.Start()
        Console.WriteLine("JALRIVIAService stand-in listening")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Dim request As New XmlDocument()
                request.Load(context.Request.InputStream)
                Dim call_ As XmlElement = CType(request.GetElementsByTagName("Body", "http://schemas.xmlsoap.org/soap/envelope/")(0).FirstChild, XmlElement)
                Dim values As New Dictionary(Of String, String)
                For Each child As XmlElement In call_.ChildNodes
                    values(child.LocalName) = child.InnerText
                Next
                Dim result As Object = Answer(call_.LocalName, values)
                Dim text As String = If(TypeOf result Is Byte(), Convert.ToBase64String(CType(result, Byte())), SecurityElementEscape(CStr(result)))
                Dim reply As String = "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
                    "<" & call_.LocalName & "Response xmlns=""lanlefen.in""><" & call_.LocalName & "Result>" & text & "</" & call_.LocalName & "Result></" & call_.LocalName & "Response></soap:Body></soap:Envelope>"
                Send(context, 200, reply)
            Catch ex As Exception
                Send(context, 500, "<?xml version=""1.0""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><soap:Fault><faultcode>soap:Server</faultcode><faultstring>" &
                     SecurityElementEscape(ex.Message) & "</faultstring></soap:Fault></soap:Body></soap:Envelope>")
            End Try
        Loop
    End Sub

    Private Function SecurityElementEscape(ByVal s As String) As String
        Return System.Security.SecurityElement.Escape(s)
    End Function

    Private Sub Send(ByVal context As HttpListenerContext, ByVal status As Integer, ByVal body As String)
        Dim data As Byte() = Encoding.UTF8.GetBytes(body)
        context.Response.StatusCode = status
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = data.Length
        context.Response.OutputStream.Write(data, 0, data.Length)
        context.Response.Close()
    End Sub

    Private Function Rows(ByVal name As String) As List(Of String())
        Return File.ReadAllLines(Path.Combine(Folder, name)).Where(Function(l) l <> "").Select(Function(l) l.Split(","c)).ToList()
    End Function

    ''' <summary>The account for this login, or Nothing. The proxy's callers send "&amp;" as "%26".</summary>
    Private Function Login(ByVal v As Dictionary(Of String, String)) As String()
        Dim pwd As String = Uri.UnescapeDataString(v("Pwd"))
        Return Rows("accounts.csv").FirstOrDefault(Function(r) r(0) = v("userId").ToUpper() AndAlso r(1) = pwd AndAlso r(2) = v("DOB"))
    End Function

    Private Function Answer(ByVal operation As String, ByVal v As Dictionary(Of String, String)) As Object
        Select Case operation
            Case "TANBasedViewChallan"
                Dim from As Date = Date.ParseExact(v("Fdate"), "ddMMyyyy", Nothing), till As Date = Date.ParseExact(v("Tdate"), "ddMMyyyy", Nothing)
                Dim found = Rows("challans.csv").Where(Function(r) r(0) = v("Tan") AndAlso Date.ParseExact(r(1), "ddMMyyyy", Nothing) >= from AndAlso Date.ParseExact(r(1), "ddMMyyyy", Nothing) <= till)
                If Not found.Any() Then Return "No challans found for TAN " & v("Tan")
                Return String.Join(vbCrLf, found.Select(Function(r) "BSR " & r(2) & "|Date " & r(1) & "|Serial " & r(3) & "|Amount " & r(4)))
            Case "JALRIVIAGetRRNReceipt"
                Dim receipt As String() = Rows("receipts.csv").FirstOrDefault(Function(r) r(0) = v("Tan") AndAlso r(1) = v("RRN"))
                If receipt Is Nothing Then Return "No receipt " & v("RRN") & " found for TAN " & v("Tan")
                Return "Provisional Receipt|TAN " & receipt(0) & "|Receipt No " & receipt(1) & "|Form " & receipt(2) & "|FY " & receipt(3) & "|Quarter " & receipt(4) & "|Filed " & receipt(5)
        End Select
        Dim account As String() = Login(v)
        ' The calls that answer a file answer a failed login with the bytes of the text.
        Const Refused As String = "Invalid Password or User ID"
        If account Is Nothing Then Return If(operation.StartsWith("JALRIVIAGet26AS") OrElse operation = "JALRIVIAGetITRV_New", CObj(Encoding.UTF8.GetBytes(Refused)), Refused)
        Dim dob As String = account(2).Replace("/", "")
        Select Case operation
            Case "JALRIVIAGetACK_New"
                Return "PAN " & account(0) & "|AY " & v("assYear") & "|ITR-1|Ack No " & AckNo(account(0), v("assYear")) & "|Filed"
            Case "JALRIVIAGetRefundStatus"
                Return "PAN " & account(0) & "|" & account(3) & "|Refund paid for every year filed"
            Case "JALRIVIAGetCAList"
                Dim cas = Rows("accounts.csv").Where(Function(r) r(0) = account(4))
                Return If(cas.Any(), String.Join(vbCrLf, cas.Select(Function(r) r(0) & "|" & r(3))), "No CA added")
            Case "JALRIVIAGetCAClientList"
                Dim clients = Rows("accounts.csv").Where(Function(r) r.Length > 4 AndAlso r(4) = account(0))
                Return If(clients.Any(), String.Join(vbCrLf, clients.Select(Function(r) r(0) & "|" & r(3))), "No clients")
            Case "JALRIVIAGet26AS"
                Using zip As New Ionic.Zip.ZipFile(), output As New MemoryStream()
                    zip.Password = dob
                    zip.AddEntry(account(0) & "-" & v("assYear") & "-26AS.txt", Form26AS(account, v("assYear")))
                    zip.AddEntry(account(0) & "-" & v("assYear") & "-26AS.pdf", Pdf(Form26AS(account, v("assYear")), Nothing))
                    zip.Save(output)
                    Return output.ToArray()
                End Using
            Case "JALRIVIAGet26ASView"
                Return Pdf(Form26AS(account, v("assYear")), dob)
            Case "JALRIVIAGetITRV_New"
                Return Pdf("ITR-V acknowledgement" & vbLf & "PAN " & account(0) & vbLf & "Name " & account(3) & vbLf & "AY " & v("assYear") & vbLf & "Ack No " & AckNo(account(0), v("assYear")), account(0).ToLower() & dob)
        End Select
        Throw New NotSupportedException("No operation " & operation)
    End Function

    Private Function AckNo(ByVal pan As String, ByVal year As String) As String
        Dim sum As Long = 0
        For Each c As Char In pan & year
            sum = (sum * 31 + AscW(c)) Mod 1000000000L
        Next
        Return "1" & sum.ToString("000000000") & "12345"
    End Function

    Private Function Form26AS(ByVal account As String(), ByVal year As String) As String
        Return "Form 26AS" & vbLf & "PAN " & account(0) & vbLf & "Name " & account(3) & vbLf & "Assessment Year " & year
    End Function

    ''' <summary>A PDF of the text, opened only with password where one is given.</summary>
    Private Function Pdf(ByVal text As String, ByVal password As String) As Byte()
        Using output As New MemoryStream()
            Dim document As New iTextSharp.text.Document()
            Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(document, output)
            If password IsNot Nothing Then writer.SetEncryption(Encoding.ASCII.GetBytes(password), Encoding.ASCII.GetBytes(password), iTextSharp.text.pdf.PdfWriter.AllowPrinting, iTextSharp.text.pdf.PdfWriter.STANDARD_ENCRYPTION_128)
            document.Open()
            For Each line As String In text.Split(CChar(vbLf))
                document.Add(New iTextSharp.text.Paragraph(line))
            Next
            document.Close()
            Return output.ToArray()
        End Using
    End Function
End Module
