' Stand-in for the tax portals the web site's pages call (TRACES at www.tdscpc.gov.in, NSDL TIN
' and OLTAS, e-filing, and the www.google.com / www.tin-nsdl.com reachability checks): one HTTP
' server on this machine. The site's appSetting PortalBase names it as the pages' proxy; a
' browser asks for http://localhost:8091/host/path. Pages are plain forms holding the fields the
' pages read; replies are computed from what is posted, against accounts.csv (user, password,
' TAN, name, category, PAN of the organisation), statements.csv (TAN, FY, quarter, form, token,
' BSR, date, challan serial, amount, then up to three deductee PAN/amount pairs), pans.csv (PAN,
' name), tin.csv, form16.csv, challans.csv and efiling.csv. Each captcha's code is printed on stdout.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Text
Imports System.Web

Module Program
    Private ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly Sessions As New Dictionary(Of String, PortalSession)
    Private ReadOnly Requests As New List(Of DownloadRequest)
    Private ReadOnly Random As New Random()
    Private Accounts As List(Of String())
    Private RequestNumber As Integer = 5210000

    Private Class PortalSession
        Public Captcha As String
        Public Account As String()
        Public Statement As String()
        Public AuthCode As String
        Public ViewState As String
        Public NewPassword As String
        Public DownloadType As String
    End Class

    Private Class DownloadRequest
        Public Number As String
        Public Type As String
        Public Statement As String()
    End Class

    Sub Main(ByVal args() As String)
        Accounts = Rows("accounts.csv")
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & If(args.Length > 0, args(0), "8091") & "/")
        listener.Start()
        Console.WriteLine("Portals stand-in listening")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Handle(context)
            Catch ex As Exception
                Send(context, 500, "text/plain", Encoding.UTF8.GetBytes(ex.ToString()))
            End Try
        Loop
    End Sub

    Private Function Rows(ByVal name As String) As List(Of String())
        Return File.ReadAllLines(Path.Combine(Folder, name)).Where(Function(l) l <> "").Select(Function(l) l.Split(","c)).ToList()
    End Function

    Private Sub Send(ByVal context As HttpListenerContext, ByVal status As Integer, ByVal type As String, ByVal data As Byte())
        context.Response.StatusCode = status
        context.Response.ContentType = type
        context.Response.ContentLength64 = data.Length
        context.Response.OutputStream.Write(data, 0, data.Length)
        context.Response.Close()
    End Sub

    Private Function Token(ByVal length As Integer, Optional ByVal chars As String = "ABCDEFGHJKLMNPQRSTUVWXYZ23456789") As String
        Dim sb As New StringBuilder()
        For i As Integer = 1 To length
            sb.Append(chars(Random.Next(chars.Length)))
        Next
        Return sb.ToString()
    End Function

    Private Sub Handle(ByVal context As HttpListenerContext)
        ' As a proxy the request names the portal's host; a browser asks for /host/path.
        Dim address As String = If(context.Request.Url.Host = "localhost", "", context.Request.Url.Host & "/") & context.Request.Url.AbsolutePath.TrimStart("/"c)
        Dim parts As String() = address.Split(New Char() {"/"c}, 2)
        Dim host As String = parts(0), page As String = If(parts.Length > 1, parts(1), "")
        Dim form As Specialized.NameValueCollection
        Using reader As New StreamReader(context.Request.InputStream, Encoding.GetEncoding(28591))
            Dim body As String = reader.ReadToEnd()
            form = HttpUtility.ParseQueryString(If(If(context.Request.ContentType, "").StartsWith("multipart/"), "", body))
            ' Multipart fields by name; a file part's value is its content, its name goes in name & ".filename".
            For Each part As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(body, "Content-Disposition: form-data; name=""([^""]*)""(?:; filename=""([^""]*)"")?\r\n(?:Content-Type: [^\r]*\r\n)?\r\n(.*?)\r\n--", System.Text.RegularExpressions.RegexOptions.Singleline)
                form(part.Groups(1).Value) = part.Groups(3).Value
                If part.Groups(2).Success Then form(part.Groups(1).Value & ".filename") = part.Groups(2).Value
            Next
        End Using
        Dim cookie As Cookie = context.Request.Cookies("JSESSIONID")
        Dim id As String = If(cookie Is Nothing OrElse Not Sessions.ContainsKey(cookie.Value), Nothing, cookie.Value)
        If id Is Nothing Then
            id = Token(24)
            Sessions(id) = New PortalSession()
            context.Response.AppendHeader("Set-Cookie", "JSESSIONID=" & id & "; Path=/")
        End If
        Dim s As PortalSession = Sessions(id)
        If host = "www.google.com" OrElse host = "www.tin-nsdl.com" Then
            Send(context, 200, "text/html", Encoding.UTF8.GetBytes(Html("Home", "")))
        ElseIf (host = "www.tdscpc.gov.in" AndAlso page = "app/srv/GetCaptchaImg") OrElse (host = "incometaxindiaefiling.gov.in" AndAlso page = "e-Filing/CreateCaptcha.do") Then
            s.Captcha = Token(6)
            Console.WriteLine("captcha " & s.Captcha)
            Send(context, 200, "image/png", CaptchaImage(s.Captcha))
        ElseIf host = "www.tdscpc.gov.in" AndAlso s.Account IsNot Nothing AndAlso page = "app/GetReqListServlet" Then
            Send(context, 200, "application/json", Encoding.UTF8.GetBytes(RequestList(s)))
        ElseIf host = "www.tdscpc.gov.in" AndAlso s.Account IsNot Nothing AndAlso (page = "app/DownloadServlet" OrElse page.StartsWith("app/ded/files/")) Then
            RequestedFile(context, page, s)
        ElseIf host = "www.tdscpc.gov.in" Then
            Send(context, 200, "text/html; charset=utf-8", Encoding.UTF8.GetBytes(Traces(page, context.Request.HttpMethod = "POST", context.Request.QueryString, form, s)))
        ElseIf host = "onlineservices.tin.nsdl.com" Then
            Tin(context, page, id, form, s)
        ElseIf host = "incometaxindiaefiling.gov.in" Then
            Send(context, 200, "text/html; charset=utf-8", Encoding.UTF8.GetBytes(Efiling(page, context.Request.HttpMethod = "POST", form, s)))
        ElseIf host = "tin.tin.nsdl.com" AndAlso page = "oltas/servlet/TanSearch" AndAlso form("submit") = "Download Challan file" Then
            ChallanFile(context, form)
        ElseIf host = "tin.tin.nsdl.com" Then
            Send(context, 200, "text/html", Encoding.UTF8.GetBytes(Html("OLTAS", "<form method=""post"" action=""/oltas/servlet/TanSearch""><input type=""text"" name=""TAN_NO"" /></form>")))
        Else
            Send(context, 404, "text/plain", Encoding.UTF8.GetBytes("Not Found"))
        End If
    End Sub

    Private Function CaptchaImage(ByVal code As String) As Byte()
        Using image As New Bitmap(130, 40), g As Graphics = Graphics.FromImage(image), font As New Font(FontFamily.GenericSansSerif, 18), stream As New MemoryStream()
            g.Clear(Color.White)
            For i As Integer = 1 To 8
                g.DrawLine(Pens.Gray, Random.Next(130), Random.Next(40), Random.Next(130), Random.Next(40))
            Next
            g.DrawString(code, font, Brushes.Black, 8, 6)
            image.Save(stream, ImageFormat.Png)
            Return stream.ToArray()
        End Using
    End Function

    Private Function Html(ByVal title As String, ByVal body As String) As String
        Return "<html><head><title>" & title & "</title></head><body>" & body & "</body></html>"
    End Function

    Private Function Hidden(ByVal id As String, ByVal value As String) As String
        Return "<input type=""hidden"" name=""" & id & """ id=""" & id & """ value=""" & HttpUtility.HtmlAttributeEncode(value) & """ />"
    End Function

    ''' <summary>A JSF form: its fields and a new view state, which the next post must send back.</summary>
    Private Function JsfForm(ByVal s As PortalSession, ByVal formId As String, ByVal fields As String) As String
        s.ViewState = Random.Next(1000, 9999) & ":" & Random.Next(1000, 9999)
        Return "<form id=""" & formId & """ name=""" & formId & """ method=""post"">" & fields & Hidden(formId & "_SUBMIT", "1") & Hidden("javax.faces.ViewState", s.ViewState) & "</form>"
    End Function

    Private Function ErrorDiv(ByVal message As String) As String
        Return If(message = "", "", "<div id=""err_Summary"" class=""error"">" & message & "</div>")
    End Function

    Private Function LoginPage(ByVal s As PortalSession, ByVal message As String, ByVal query As Specialized.NameValueCollection) As String
        Dim spans As String = If(message = "", "", "<span class=""err_Summary"">" & message & "</span><span class=""right mandatory"">" & message & "</span>")
        Return Html("TRACES Login", spans & "<form id=""loginForm"" name=""loginForm"" method=""post"" action=""j_security_check"">" &
                    "<input type=""text"" name=""username"" value=""" & HttpUtility.HtmlAttributeEncode(query("username")) & """ />" &
                    "<input type=""text"" name=""j_tanPan"" value=""" & HttpUtility.HtmlAttributeEncode(query("tan")) & """ />" &
                    "<input type=""password"" name=""j_password"" /><img src=""srv/GetCaptchaImg"" /><input type=""text"" name=""j_captcha"" />" &
                    "<input type=""submit"" name=""clickLogin"" value=""Go"" /></form>")
    End Function

    Private Function Amount(ByVal value As String) As Decimal
        Dim d As Decimal
        Return If(Decimal.TryParse(value, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, d), d, -1D)
    End Function

    Private Function FindStatement(ByVal s As PortalSession, ByVal fy As String, ByVal qr As String, ByVal ft As String) As String()
        Return Rows("statements.csv").FirstOrDefault(Function(r) r(0) = s.Account(2) AndAlso r(1) = fy AndAlso r(2) = qr AndAlso r(3) = ft)
    End Function

    ''' <summary>The statement verification (KYC) form for the statement chosen in this session.</summary>
    Private Function KycForm(ByVal s As PortalSession, ByVal message As String) As String
        If s.Statement Is Nothing Then Return Html("Statement Verification", ErrorDiv("No statement is chosen for verification"))
        Dim count As Integer = Enumerable.Range(0, 3).Count(Function(i) s.Statement(9 + 2 * i) <> "")
        Return Html("Statement Verification", ErrorDiv(message) & JsfForm(s, "dedkyc",
            Hidden("stmtSpecKyc", "1") & Hidden("tan", s.Account(2)) & Hidden("dedCount", count.ToString()) &
            "<input type=""text"" name=""token"" /><input type=""text"" name=""bsr"" /><input type=""submit"" name=""clickKYC"" value=""Proceed"" />"))
    End Function

    ''' <summary>Whether the posted challan and deductee details are those of the chosen statement.</summary>
    Private Function KycMatches(ByVal s As PortalSession, ByVal form As Specialized.NameValueCollection) As Boolean
        Dim r As String() = s.Statement
        If r Is Nothing OrElse form("tan") <> s.Account(2) OrElse form("token") <> r(4) OrElse form("bsr") <> r(5) OrElse
           form("dtoftaxdep") <> r(6) OrElse form("csn") <> r(7) OrElse Amount(form("chlnamt")) <> Amount(r(8)) Then Return False
        For i As Integer = 1 To 3
            Dim pan As String = If(form("pan" & i), "").Trim(), amt As String = If(form("amt" & i), "").Trim()
            If pan <> r(7 + 2 * i) OrElse (pan <> "" AndAlso Amount(amt) <> Amount(r(8 + 2 * i))) Then Return False
        Next
        Return True
    End Function

    Private Function ProfileForm(ByVal s As PortalSession, ByVal message As String) As String
        Dim options As String = String.Join("", {"Company", "Firm", "Individual/HUF", "Government"}.Select(
            Function(c) "<option value=""" & c & """" & If(c = s.Account(4), " selected=""selected""", "") & ">" & c & "</option>"))
        Return Html("Profile", ErrorDiv(message) & JsfForm(s, "deamProfileForm",
            "<select name=""categoryOfOrg"" id=""categoryOfOrg"">" & options & "</select>" & Hidden("PANOfOrg", s.Account(5)) &
            "<input type=""text"" name=""PAN"" /><input type=""submit"" name=""proceed"" value=""Proceed"" />"))
    End Function

    Private Function Traces(ByVal page As String, ByVal post As Boolean, ByVal query As Specialized.NameValueCollection,
                            ByVal form As Specialized.NameValueCollection, ByVal s As PortalSession) As String
        page = page.Replace("app/srv/", "app/")
        If page = "app/login.xhtml" Then Return LoginPage(s, "", query)
        If page = "app/j_security_check" Then
            Dim user As String() = If(form("j_username"), "").Split("^"c)
            Dim account As String() = Accounts.FirstOrDefault(Function(r) r(0) = user(0).ToUpper() AndAlso r(1) = form("j_password") AndAlso (user.Length = 1 OrElse r(2) = user(1).ToUpper()))
            Dim captcha As String = s.Captcha
            s.Captcha = Nothing
            If captcha IsNot Nothing AndAlso Not String.Equals(form("j_captcha"), captcha, StringComparison.OrdinalIgnoreCase) Then Return LoginPage(s, "Invalid Captcha", query)
            If account Is Nothing Then Return LoginPage(s, "Invalid User ID/Password", query)
            s.Account = account
            Return Html("TRACES", "<div id=""welcome"">Welcome " & account(3) & " (" & account(2) & ")</div>")
        End If
        If s.Account Is Nothing Then Return LoginPage(s, "Session expired, please login again", query)
        If post AndAlso form("javax.faces.ViewState") <> s.ViewState Then Return Html("View Expired", ErrorDiv("View expired, please try again"))
        Select Case page
            Case "app/ded/justrepdwnld.xhtml", "app/ded/nsdlconsofile.xhtml", "app/ded/panverify.xhtml", "app/ded/download27d.xhtml", "app/deam/deamprofile.xhtml"
                If Not post Then
                    If page.EndsWith("deamprofile.xhtml") Then Return ProfileForm(s, "")
                    Return Html("TRACES", JsfForm(s, "search", Hidden("renderPage1", "true") & "<input type=""text"" name=""finYr"" /><input type=""submit"" value=""Go"" />"))
                End If
        End Select
        Select Case page
            Case "app/ded/filedownload.xhtml"
                Return Html("Requested Downloads", "<p>Requests of TAN " & s.Account(2) & ": " & RequestsOf(s).Count() & "</p>")
            Case "app/ded/downloadreqspec.xhtml"
                s.DownloadType = If(query("dt") = "5", "Conso", "Just")
                s.Statement = FindStatement(s, query("fy"), query("qr"), query("ft"))
                If s.Statement Is Nothing Then Return Html("Download Request", ErrorDiv("No statement found for FY " & query("fy") & " Q" & query("qr") & " Form " & query("ft")))
                Return KycForm(s, "")
            Case "app/ded/kyc3form.xhtml"
                If Not KycMatches(s, form) Then Return KycForm(s, "Invalid details: the challan or deductee details do not match the statement")
                s.AuthCode = Token(10)
                Return Html("Statement Verification", "<p>Details verified. Proceed with Transaction</p>" & JsfForm(s, "dedkyc", Hidden("authcode", s.AuthCode)))
            Case "app/CreateDwnldReqServlet", "app/ded/kyc3confirm.xhtml"
                If s.AuthCode Is Nothing OrElse form("authcode") <> s.AuthCode Then Return Html("Download Request", ErrorDiv("Invalid authentication code"))
                s.AuthCode = Nothing
                RequestNumber += 1
                Requests.Add(New DownloadRequest With {.Number = RequestNumber.ToString(), .Type = s.DownloadType, .Statement = s.Statement})
                Console.WriteLine("request " & RequestNumber)
                Return Html("Download Request Confirmation", "<h2>Download Request Confirmation</h2><div id=""myProfile""><div>Request Number: " & RequestNumber &
                            "</div><div>TAN " & s.Account(2) & ", FY " & s.Statement(1) & ", Q" & s.Statement(2) & ", Form " & s.Statement(3) & "</div></div>")
            Case "app/ded/download27d.xhtml"
                s.DownloadType = "27D"
                s.Statement = FindStatement(s, form("bulkfinYr"), form("bulkquarter"), form("bulkformType"))
                If s.Statement Is Nothing Then Return Html("Form 27D", ErrorDiv("No statement found for FY " & form("bulkfinYr") & " Q" & form("bulkquarter") & " Form " & form("bulkformType")))
                Dim names As String() = s.Account(3).Split(" "c)
                Return Html("Form 27D", JsfForm(s, "deducteeDetails", Hidden("hiddenName", s.Account(3)) & Hidden("hiddenFName", names(0)) &
                            Hidden("hiddenMName", If(names.Length > 2, names(1), "")) & Hidden("hiddenLName", names(names.Length - 1)) &
                            Hidden("hiddenDesig", "Director") & Hidden("hiddenPlace", "Delhi") & Hidden("hiddenFather", "") & Hidden("displayForm", "true")))
            Case "app/ded/form27ddetls.xhtml"
                Return Html("Form 27D", JsfForm(s, "kycformdsc", Hidden("signedData", "") & Hidden("kycentryfrm", "true") & Hidden("isstmtvalid", "true")))
            Case "app/ded/kyc3formdsc.xhtml"
                Return KycForm(s, "")
            Case "app/ded/panverify.xhtml"
                Dim pan As String = If(form("pannumber"), "").Trim().ToUpper()
                Dim found As String() = Rows("pans.csv").FirstOrDefault(Function(r) r(0) = pan)
                Dim search As String = JsfForm(s, "pandetailsForm1", "<input type=""text"" name=""pannumber"" />")
                If found Is Nothing Then Return Html("PAN Verification", ErrorDiv("No record found for PAN " & pan) & search)
                Return Html("PAN Verification", "<h3>PAN Details</h3><table class=""userList w990 marginTop10""><tr><th class=""w195 whiteFont leftAlign"">Status</th>" &
                            "<td class=""even width150"" id=""status"">Active</td><th class=""w195 whiteFont leftAlign"">Name</th><td class=""even"" id=""name"">" & found(1) & "</td></tr></table>" & search)
            Case "app/deam/deamprofile.xhtml"
                Dim problem As String = Nothing
                If form("PANOfOrg") <> s.Account(5) Then problem = "PAN of the organisation does not match"
                If Not System.Text.RegularExpressions.Regex.IsMatch(If(form("PAN"), ""), "^[A-Z]{5}[0-9]{4}[A-Z]$") Then problem = "Invalid PAN of the authorised person"
                If If(form("new_password"), "") = "" OrElse form("new_password") <> form("confirm_password") Then problem = "Passwords do not match"
                If Not System.Text.RegularExpressions.Regex.IsMatch(If(form("mobNo"), ""), "^[0-9]{10}$") Then problem = "Invalid mobile number"
                If Not If(form("emailId"), "").Contains("@") Then problem = "Invalid email address"
                If problem IsNot Nothing Then Return ProfileForm(s, problem)
                s.NewPassword = form("new_password")
                Return Html("Confirm", "<p>Please confirm the details</p>" & JsfForm(s, "deamConfirmForm", "<input type=""submit"" name=""submit"" value=""Submit"" />"))
            Case "app/deam/deamconfirm.xhtml"
                If s.NewPassword Is Nothing Then Return Html("Confirm", ErrorDiv("Nothing to confirm"))
                s.Account(1) = s.NewPassword
                s.NewPassword = Nothing
                Return Html("Registration", "<p>Registration Successful!</p>")
        End Select
        Return Html("Not Found", ErrorDiv("Page not found"))
    End Function

    Private Function RequestsOf(ByVal s As PortalSession) As IEnumerable(Of DownloadRequest)
        Return Requests.Where(Function(r) r.Statement(0) = s.Account(2))
    End Function

    ''' <summary>The TAN's download requests as JSON, all on one page, with the fields that the view DownAll.aspx reads.</summary>
    Private Function RequestList(ByVal s As PortalSession) As String
        Return "{""page"":1,""rows"":[" & String.Join(",", RequestsOf(s).Select(
            Function(r) "{""reqNo"":""" & r.Number & """,""finYr"":""" & r.Statement(1) & "-" & (CInt(r.Statement(1)) + 1).ToString().Substring(2) &
                        """,""qrtr"":""Q" & r.Statement(2) & """,""frmType"":""" & r.Statement(3) & """,""type"":""" & r.Type & """}")) & "]}"
    End Function

    ''' <summary>
    ''' The file of one of the TAN's requests, a zip of its statement's line. DownloadServlet redirects to
    ''' /app/ded/files/TAN/number/name, as the page takes the file's name from that place in the address.
    ''' </summary>
    Private Sub RequestedFile(ByVal context As HttpListenerContext, ByVal page As String, ByVal s As PortalSession)
        Dim redirect As Boolean = page = "app/DownloadServlet"
        Dim number As String = If(redirect, context.Request.QueryString("reqNo"), page.Split("/"c).ElementAtOrDefault(4))
        Dim found As DownloadRequest = RequestsOf(s).FirstOrDefault(Function(r) r.Number = number)
        If found Is Nothing Then
            Send(context, 404, "text/plain", Encoding.UTF8.GetBytes("No such request"))
            Return
        End If
        Dim name As String = found.Type & "_" & number
        If redirect Then
            context.Response.RedirectLocation = "ded/files/" & s.Account(2) & "/" & number & "/" & name & ".zip"
            Send(context, 302, "text/plain", New Byte() {})
            Return
        End If
        Dim stream As New MemoryStream()
        Using zip As New ZipArchive(stream, ZipArchiveMode.Create), writer As New StreamWriter(zip.CreateEntry(name & ".txt").Open())
            writer.Write(String.Join("^", found.Statement) & vbCrLf)
        End Using
        Send(context, 200, "application/zip", stream.ToArray())
    End Sub

    ''' <summary>
    ''' OLTAS challan file for a TAN and a period (ddMMyyyy dates posted as day, month, year), from
    ''' challans.csv (TAN, date ddMMyyyy, BSR, serial, amount): one line a challan, sent as an attachment.
    ''' </summary>
    Private Sub ChallanFile(ByVal context As HttpListenerContext, ByVal form As Specialized.NameValueCollection)
        Dim day As Func(Of String, Date) = Function(p) New Date(CInt(form(p & "_YY")), CInt(form(p & "_MM")), CInt(form(p & "_DD")))
        Dim from As Date = day("TAN_FROM_DT"), upTo As Date = day("TAN_TO_DT")
        Dim lines As List(Of String) = Rows("challans.csv").Where(Function(r) r(0) = form("TAN_NO")).
            Where(Function(r)
                      Dim deposited As Date = Date.ParseExact(r(1), "ddMMyyyy", Nothing)
                      Return deposited >= from AndAlso deposited <= upTo
                  End Function).
            Select(Function(r) String.Join("^", r)).ToList()
        If lines.Count = 0 Then
            Send(context, 200, "text/html", Encoding.UTF8.GetBytes(Html("OLTAS", "<p>No records found for TAN " & form("TAN_NO") & "</p>")))
            Return
        End If
        context.Response.AppendHeader("Content-Disposition", "attachment; filename=" & form("TAN_NO") & ".csi")
        context.Response.AppendHeader("Vary", "Accept-Encoding")
        Send(context, 200, "application/octet-stream", Encoding.ASCII.GetBytes(String.Join(vbCrLf, lines) & vbCrLf))
    End Sub

    Private Function EfilingLogin(ByVal s As PortalSession, ByVal message As String) As String
        s.ViewState = Token(12)
        Return Html("e-Filing Login", If(message = "", "", "<div class=""error"">" & message & "</div>") &
                    "<form id=""Login"" name=""Login"" action=""/e-Filing/UserLogin/LoginHome.html"" onsubmit=""return true;"" method=""post"">" &
                    "<input type=""hidden"" name=""requestId"" id=""Login_requestId"" value=""" & s.ViewState & """ />" &
                    "<input type=""text"" name=""userName"" /><input type=""password"" name=""password"" /><input type=""text"" name=""captchaCode"" /></form>")
    End Function

    ''' <summary>The e-filing portal: login with captcha (efiling.csv: user, password, date of birth), TDS upload.</summary>
    Private Function Efiling(ByVal page As String, ByVal post As Boolean, ByVal form As Specialized.NameValueCollection, ByVal s As PortalSession) As String
        If page = "e-Filing/UserLogin/LoginHome.html" AndAlso Not post Then Return EfilingLogin(s, "")
        If page = "e-Filing/UserLogin/LoginHome.html" Then
            Dim account As String() = Rows("efiling.csv").FirstOrDefault(Function(r) r(0) = If(form("userName"), "").ToUpper() AndAlso r(1) = form("password") AndAlso r(2) = form("dateOfBirth"))
            Dim captcha As String = s.Captcha
            s.Captcha = Nothing
            If form("requestId") <> s.ViewState OrElse captcha Is Nothing OrElse Not String.Equals(form("captchaCode"), captcha, StringComparison.OrdinalIgnoreCase) Then Return EfilingLogin(s, "Invalid Captcha Code")
            If account Is Nothing Then Return EfilingLogin(s, "Invalid User ID / Password / Date of Birth")
            s.Account = account
            s.AuthCode = Token(16)
            Return Html("Dashboard", "<div>Welcome " & account(0) & "</div>" & Hidden("requestId", s.AuthCode))
        End If
        If s.Account Is Nothing Then Return EfilingLogin(s, "Session expired, please login again")
        Select Case page
            Case "e-Filing/Services/UploadTdsParamValidate.html"
                If form("requestId") <> s.AuthCode OrElse form("dedtrTan") <> s.Account(0) OrElse Not {"24Q", "26Q", "27Q", "27EQ"}.Contains(form("stmtParamater.formName")) Then
                    Return Html("Upload TDS", "<div class=""error"">Invalid statement details</div>")
                End If
                s.AuthCode = Token(16)
                Return Html("Upload TDS", "<form id=""UploadTdsReturn"" method=""post"" enctype=""multipart/form-data"">" & Hidden("formNameEVC", form("stmtParamater.formName")) &
                            Hidden("sessionId", s.AuthCode) & "<input type=""file"" name=""sigFile"" id=""UploadTdsReturn_sigFileUploadBean_file"" /></form>")
            Case "e-Filing/Services/UploadTdsReturn.html"
                Dim signed As String() = System.Text.RegularExpressions.Regex.Split(If(form("stmtData"), ""), "##@##")
                Dim problem As String = Nothing
                If form("sessionId") <> s.AuthCode Then problem = "Invalid session"
                If signed.Length <> 4 OrElse signed(0) <> s.Account(0) OrElse signed.Skip(1).Any(Function(v) v = "") Then problem = "The return is not signed with a valid DSC"
                If Not If(form("file.filename"), "").ToUpper().EndsWith(".ZIP") OrElse Not form("file").StartsWith("PK") Then problem = "Please upload the return as a ZIP file"
                If problem IsNot Nothing Then
                    Return Html("Upload TDS", "<div class=""error"">" & problem & "</div><form id=""UploadTdsReturn"" method=""post"">" & Hidden("formNameEVC", form("formNameEVC")) & "</form>")
                End If
                RequestNumber += 1
                Console.WriteLine("upload " & RequestNumber)
                s.AuthCode = Token(16)
                Return Html("Upload TDS", "<p>The TDS statement " & form("file.filename") & " is uploaded. Token Number " & RequestNumber & "</p>" & Hidden("sessionId", s.AuthCode))
            Case "e-Filing/UserLogout.html"
                s.Account = Nothing
                Return Html("Logged out", "<p>You have been logged out</p>")
        End Select
        Return Html("Not Found", "<div class=""error"">Page not found</div>")
    End Function

    ''' <summary>
    ''' A reply of the NSDL TIN site: eight headers, then the session cookie (the pages read the ninth
    ''' header as the new session cookie), then the page.
    ''' </summary>
    Private Sub SendTin(ByVal context As HttpListenerContext, ByVal id As String, ByVal body As String)
        For Each header As String In {"Cache-Control:no-cache", "Pragma:no-cache", "Expires:0", "X-Frame-Options:SAMEORIGIN", "X-Content-Type-Options:nosniff",
                                      "X-XSS-Protection:1", "Content-Language:en-US", "P3P:CP=NOI"}
            context.Response.AppendHeader(header.Split(":"c)(0), header.Substring(header.IndexOf(":"c) + 1))
        Next
        context.Response.AppendHeader("Set-Cookie", "JSESSIONID=" & id & "; Path=/")
        Send(context, 200, "text/html", Encoding.UTF8.GetBytes(body))
    End Sub

    Private Function TinMenu(ByVal s As PortalSession) As String
        Return "<a href=""/TIN/CommonKYC.do?ID=" & s.AuthCode & "&getName=ConsolidatedFileRequest"">Consolidated File Request</a> " &
               "<a href=""/TIN/requestsAll.do?ID=" & s.AuthCode & "&getName=ByRequestNoAll"">Requests</a> <a href=""/TIN/Log-Off.do?ID=" & s.AuthCode & """>Log off</a>"
    End Function

    Private Function TinErrors(ByVal title As String, ByVal formName As String, ByVal message As String) As String
        Return Html(title, "<p>Following errors occured while processing:</p><UL><li>" & message & "</li></UL><form name=""" & formName & """ method=""post""></form>")
    End Function

    ''' <summary>
    ''' The NSDL TIN site: TAN login (tin.csv: user, password, TAN), the consolidated file request
    ''' with its statement and challan checks (statements.csv) and Form 16 downloads (form16.csv:
    ''' TAN, request number, type, sequence number, deductee PAN).
    ''' </summary>
    Private Sub Tin(ByVal context As HttpListenerContext, ByVal page As String, ByVal id As String, ByVal form As Specialized.NameValueCollection, ByVal s As PortalSession)
        Dim query As Specialized.NameValueCollection = context.Request.QueryString
        If page = "TIN/JSP/security/TanLogin.jsp" Then
            context.Response.AppendHeader("Set-Cookie", "JSESSIONID=" & id & "; Path=/, NSC_TIN=" & Token(12) & "; Path=/, TS01=" & Token(12) & "; Path=/")
            Send(context, 200, "text/html", Encoding.UTF8.GetBytes(Html("TAN Login", "<form name=""logonForm"" action=""/TIN/Login.do"" onsubmit=""return validate();"" method=""post"">" &
                 "<input type=""text"" name=""userid"" /><input type=""password"" name=""password"" /><input type=""text"" name=""tan"" /></form>")))
            Return
        End If
        If page = "TIN/Login.do" Then
            Dim account As String() = Rows("tin.csv").FirstOrDefault(Function(r) r(0) = If(form("userid"), "").ToUpper() AndAlso r(1) = form("password") AndAlso r(2) = If(form("tan"), "").ToUpper())
            If account Is Nothing Then
                Send(context, 200, "text/html", Encoding.UTF8.GetBytes(TinErrors("LOGIN", "logonForm", "Invalid User ID / Password / TAN")))
                Return
            End If
            s.Account = account
            s.AuthCode = Token(8) & "sub01"
            Send(context, 200, "text/html", Encoding.UTF8.GetBytes(Html("Welcome", "<p>Welcome " & account(2) & "</p>" & TinMenu(s))))
            Return
        End If
        If s.Account Is Nothing OrElse query("ID") <> s.AuthCode Then
            SendTin(context, id, TinErrors("LOGIN", "logonForm", "Session expired, please login again"))
            Return
        End If
        Select Case page
            Case "TIN/CommonKYC.do", "TIN/requestsAll.do"
                SendTin(context, id, Html("TIN", "<form name=""commonKYCValidateStatement"" method=""post""></form>" & TinMenu(s)))
            Case "TIN/ValidateKYCDtls.do"
                s.Statement = Rows("statements.csv").FirstOrDefault(Function(r) r(0) = s.Account(2) AndAlso r(4) = form("stmtRRRNo") AndAlso "Q" & r(2) = If(form("stmtPeriod"), "").ToUpper() AndAlso If(form("stmtFinyr"), "").StartsWith(r(1)))
                If s.Statement Is Nothing Then
                    SendTin(context, id, TinErrors("Statement", "commonKYCValidateStatement", "Invalid Token Number for the period and financial year"))
                Else
                    SendTin(context, id, Html("Challan details", "<form name=""commonKYCForm"" method=""post""></form>" & TinMenu(s)))
                End If
            Case "TIN/SubmitKYC.do"
                Dim r As String() = s.Statement
                Dim matches As Boolean = r IsNot Nothing AndAlso form("bsrCode") = r(5) AndAlso form("chalnSlNo") = r(7) AndAlso Amount(form("chalnAmt")) = Amount(r(8))
                Dim deposited As Date
                matches = matches AndAlso Date.TryParseExact(form("chalnDate"), "dd/MM/yyyy", Nothing, System.Globalization.DateTimeStyles.None, deposited) AndAlso deposited = Date.Parse(r(6), System.Globalization.CultureInfo.InvariantCulture)
                For i As Integer = 1 To 3
                    Dim pan As String = If(form("kycPan" & i), "").Trim()
                    matches = matches AndAlso pan = r(7 + 2 * i) AndAlso (pan = "" OrElse Amount(form("kycAmt" & i)) = Amount(r(8 + 2 * i)))
                Next
                If Not matches Then
                    SendTin(context, id, Html("KYC", "<div id=""KycFailed"">The challan or deductee details do not match the statement</div>" & TinMenu(s)))
                Else
                    RequestNumber += 1
                    Console.WriteLine("request " & RequestNumber)
                    SendTin(context, id, Html("KYC", "<center>Your request for the consolidated file is accepted. Request Number: " & RequestNumber & "</center><form name=""commonKYCRequestForm"" method=""post""></form>" & TinMenu(s)))
                End If
            Case "TIN/reqDownloadFile.do"
                Dim found As String() = Rows("form16.csv").FirstOrDefault(Function(f) f(0) = s.Account(2) AndAlso f(1) = query("reqNo") AndAlso f(2) = query("reqType") AndAlso f(3) = query("form16SeqNo"))
                If found Is Nothing Then
                    SendTin(context, id, Html("Download", "<p>No file for this request</p>"))
                    Return
                End If
                context.Response.AppendHeader("Content-Disposition", "attachment; filename=" & found(1) & "_" & found(3) & ".txt")
                context.Response.AppendHeader("Vary", "Accept-Encoding")
                Send(context, 200, "application/octet-stream", Encoding.ASCII.GetBytes("FORM 16" & vbCrLf & "TAN " & found(0) & vbCrLf & "PAN " & found(4) & vbCrLf & "Request " & found(1) & " (" & found(2) & ") certificate " & found(3) & vbCrLf))
            Case Else
                s.Account = Nothing
                SendTin(context, id, Html("Logged off", "<p>You have logged off</p>"))
        End Select
    End Sub
End Module
