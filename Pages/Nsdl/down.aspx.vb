Imports System.IO
Imports System.Net

Partial Class down
    Inherits System.Web.UI.Page
    Private ObjM As New SolviNo.Mastvat1
    Dim ccCookie As New CookieContainer()
    Dim sPostString As String = String.Empty
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        If IsPostBack = False Then
            Dim sUsrid As String = Nothing
            Dim sPwd As String = Nothing
            Dim sTan As String = Nothing
            Dim sreqNo As String = Nothing
            Dim sreqType As String = Nothing
            Dim sform16SeqNo As String = Nothing

            If Request.Params("a1") IsNot Nothing AndAlso Request.Params("a1").Trim() <> "" Then
                sUsrid = Request.Params("a1").Trim().ToUpper()
            End If
            If Request.Params("a2") IsNot Nothing AndAlso Request.Params("a2").Trim() <> "" Then
                sPwd = Request.Params("a2").Trim()
            End If
            If Request.Params("a3") IsNot Nothing AndAlso Request.Params("a3").Trim() <> "" Then
                sTan = Request.Params("a3").Trim().ToUpper()
            End If
            If Request.Params("reqNo") IsNot Nothing AndAlso Request.Params("reqNo").Trim() <> "" Then
                sreqNo = Request.Params("reqNo").Trim()
            End If
            If Request.Params("reqType") IsNot Nothing AndAlso Request.Params("reqType").Trim() <> "" Then
                sreqType = Request.Params("reqType").Trim().ToUpper()
            End If
            If Request.Params("form16SeqNo") IsNot Nothing AndAlso Request.Params("form16SeqNo").Trim() <> "" Then
                sform16SeqNo = Request.Params("form16SeqNo").Trim()
            End If

            Checklogin(sUsrid, sPwd, sTan, sreqNo, sreqType, sform16SeqNo)
        End If

    End Sub
    Private Sub Checklogin(ByVal UsrId As String, ByVal Pwd As String, ByVal Tan As String, ByVal Rno As String, ByVal Rtype As String, ByVal Fno As String)
        Try
            Dim objRequest As HttpWebRequest = WebRequest.Create("https://www.tin-nsdl.com")
            objRequest.Timeout = 30000
            Dim objResponse As HttpWebResponse = objRequest.GetResponse()
            objResponse.Close()
            objRequest.Abort() 'This releases the connection
        Catch
            ShowOutput("<center><b><span class=""clsRed"">You are not Connected to Internet.Please check your Internet Connection to use Online Activities...</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            Exit Sub
        End Try
        If (Not UsrId Is Nothing And Not Pwd Is Nothing And Not Tan Is Nothing And Not Rno Is Nothing And Not Rtype Is Nothing And Not Fno Is Nothing) Then
            Download(UsrId, Pwd, Tan, Rno, Rtype, Fno)
        Else
            ShowOutput("<center><b><span class=""clsRed"">Invalid Use Of Url.</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
        End If
    End Sub
    Private Sub Download(ByVal UsrId As String, ByVal Pwd As String, ByVal Tan As String, ByVal Rno As String, ByVal Rtype As String, ByVal Fno As String)
        Dim objResp1 As HttpWebResponse = Nothing
        Dim sHtml As String = Nothing
        Dim sPostURL As String = Nothing
        Dim sUrl As String = Nothing
        Dim Rurl As String = Nothing
        Dim sCookieHeader As String = Nothing
        Dim sCookie As String = Nothing
        Dim sCookie1 As String = Nothing
        Dim sCookie2 As String = Nothing
        Dim id As String = Nothing
        Dim sFileName As String = Nothing
        Dim strDownloadPath As String = Nothing
        Dim errormsg As String = Nothing
        Try
            sHtml = ObjM.GetWebResponseString("https://onlineservices.tin.nsdl.com/TIN/JSP/security/TanLogin.jsp", Nothing, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml, */*", ccCookie, Nothing, Nothing)
            sPostURL = "https://onlineservices.tin.nsdl.com" & ObjM.getposturl(sHtml).Trim()
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            Return
        End Try

        sPostString = String.Empty
        sPostString = sPostString & "tanuser=yes"
        sPostString = sPostString & "&usecertificate=false"
        sPostString = sPostString & "&signature="
        sPostString = sPostString & "&userType=USR2"
        sPostString = sPostString & "&userid=" & Server.UrlEncode(UsrId.Trim())
        sPostString = sPostString & "&password=" & Server.UrlEncode(Pwd.Trim())
        sPostString = sPostString & "&tan=" & Server.UrlEncode(Tan.Trim())
        sPostString = sPostString & "&submit=" & "Submit"
        Try
            sHtml = ObjM.GetWebResponseString(sPostURL, "https://onlineservices.tin.nsdl.com/TIN/JSP/security/TanLogin.jsp", "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            Return
        End Try
        If (sHtml.Contains("Following errors occured while processing") = True) And sHtml.Contains("LOGIN") = True Then

            errormsg = ObjM.getUL(sHtml, "logonForm")
            ShowOutput("<center><b><span class=""clsRed"">Following errors occured while processing:<br/>" & errormsg & "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            Return
        End If
        Dim cc As CookieCollection = ccCookie.GetCookies(New Uri(sPostURL))
        Try
            sCookie = cc(0).ToString()
            sCookie1 = cc(1).ToString()
            sCookie2 = cc(2).ToString()
        Catch
            ' The site did not set its three session cookies: the login did not go through.
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            Return
        End Try
        sCookieHeader = sCookie & ";" & sCookie1 & ";" & sCookie2
        id = ObjM.getSessionId(sHtml)
        Rurl = "https://onlineservices.tin.nsdl.com/TIN/requestsAll.do?ID=" & id & "&getName=ByRequestNoAll"
        Try
            objResp1 = ObjM.GetWebResponseWithCookieHeader(Rurl, sPostURL, "GET", "text/html,application/xhtml+xml,application/xml,text/css,*/*", sCookieHeader, Nothing, Nothing)
            sCookie = (objResp1.Headers("Set-Cookie")).ToString()
            sHtml = New StreamReader(objResp1.GetResponseStream()).ReadToEnd()
            objResp1.Close()
            sCookieHeader = sCookie & ";" & sCookie1 & ";" & sCookie2
            id = ObjM.getSessionId(sHtml)
        Catch
            sUrl = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" & id
            Rurl = sPostURL
            If objResp1 IsNot Nothing Then objResp1.Close()
            Try
                objResp1 = ObjM.GetWebResponseWithCookieHeader(sUrl, Rurl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", sCookieHeader, Nothing, Nothing)
                objResp1.Close()
            Catch
            End Try
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            Return
        End Try
        sUrl = "https://onlineservices.tin.nsdl.com/TIN/reqDownloadFile.do?ID=" & id & "&reqNo=" & Rno.Trim() & "&reqType=" & Rtype.Trim() & "&form16SeqNo=" & Fno.Trim()
        Rurl = "https://onlineservices.tin.nsdl.com/TIN/requestsAll.do?ID=" & id & "&getName=ByRequestNoAll"
        Try
            objResp1 = ObjM.GetWebResponseWithCookieHeader(sUrl, Rurl, "GET", "text/html,application/xhtml+xml,application/xml,text/css,*/*", sCookieHeader, Nothing, Nothing)
            sFileName = getFileName(objResp1.Headers.ToString())

            strDownloadPath = Server.MapPath("~/TDS-Downloads/")

            If Not (System.IO.Directory.Exists(strDownloadPath)) Then
                System.IO.Directory.CreateDirectory(strDownloadPath)
            End If

            strDownloadPath = strDownloadPath & Path.GetFileName(sFileName.Trim())

            Dim stream As System.IO.Stream = objResp1.GetResponseStream()
            Dim bytes As Byte() = New Byte(99999) {}
            Dim toRead As Integer = bytes.Length
            Dim length As Integer = 0
            Dim read As Integer
            Do While toRead > 0
                read = stream.Read(bytes, length, toRead)
                If read = 0 Then
                    Exit Do
                End If
                length += read
                toRead -= read
                ' A full buffer is doubled, so a file of any size is read whole.
                If toRead = 0 Then Array.Resize(bytes, bytes.Length * 2) : toRead = bytes.Length - length
            Loop
            Using writeStream As New System.IO.FileStream(strDownloadPath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                writeStream.Write(bytes, 0, length)
            End Using
            stream.Close()
        Catch
            sUrl = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" & id
            Rurl = "https://onlineservices.tin.nsdl.com/TIN/requestsAll.do?ID=" & id & "&getName=ByRequestNoAll"
            If objResp1 IsNot Nothing Then objResp1.Close()
            Try
                objResp1 = ObjM.GetWebResponseWithCookieHeader(sUrl, Rurl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", sCookieHeader, Nothing, Nothing)
                objResp1.Close()
            Catch
            End Try
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            Return
        End Try


        sUrl = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" & id
        Rurl = "https://onlineservices.tin.nsdl.com/TIN/requestsAll.do?ID=" & id & "&getName=ByRequestNoAll"
        objResp1 = ObjM.GetWebResponseWithCookieHeader(sUrl, Rurl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", sCookieHeader, Nothing, Nothing)
        objResp1.Close()
        ShowOutput("<center><span class=""clsRed"">Download Complete..<br /><br />Your Downloaded File Path -->>  <b>" & strDownloadPath & "</b></span><br /><br /><center><input type=""button"" value=""Go Back"" onClick=""history.back();"" /></center>")


    End Sub
    Public Function getFileName(ByVal sPageHtml As String) As String
        Dim sStartString As String = String.Empty
        Dim iStartindex As Integer = 0
        Dim iEndindex As Integer = 0

        Dim sFname As String = Nothing
        Dim str As String = "Vary"
        If sPageHtml.Contains(str) Then
            iStartindex = sPageHtml.IndexOf(str)
            If iStartindex >= 0 Then
                sStartString = str
                Do
                    Try
                        sStartString = sPageHtml.Substring(iStartindex - 1, 9)
                        iStartindex -= 1
                    Catch
                        iStartindex = -1
                        Exit Do
                    End Try
                Loop While (sStartString <> "filename=")
                If iStartindex >= 0 Then
                    iEndindex = sPageHtml.IndexOf("Vary", iStartindex)
                End If
            End If
            If iStartindex >= 0 AndAlso iEndindex >= 0 Then
                sFname = sPageHtml.Substring(iStartindex, (iEndindex - iStartindex))
                sFname = sFname.Replace("filename=", "")
            End If
        End If
        Return sFname
    End Function
    Private Sub ShowOutput(ByVal sOutput As String)
        dvResult.InnerHtml = sOutput
    End Sub
End Class
