Imports MDATDS
Imports System.Web.SessionState
Imports System.Collections.Generic
Imports System.Net
Imports System.IO

Public Class MDATracesLogin
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Private ObjM As New MDATDS.TRACESTDS
    Private ccCookie As New CookieContainer()
    Private sPostString As String = String.Empty
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            If Not Request.Params("U") Is Nothing Then
                If Request.Params("U").Trim() <> "" Then
                    hdnU.Value = Request.Params("U").Trim().ToUpper()
                End If
            End If
            ' A menu that keeps the password out of the address leaves it in the session, for this one login.
            hdnP.Value = Session("LoginPwd") & ""
            Session.Remove("LoginPwd")
            If Not Request.Params("P") Is Nothing Then
                If Request.Params("P").Trim() <> "" Then
                    hdnP.Value = Request.Params("P").Trim()
                End If
            End If
            If Not Request.Params("Pview") Is Nothing Then
                If Request.Params("Pview").Trim() <> "" Then
                    hdnPview.Value = Request.Params("Pview").Trim()
                End If
            End If
            If Not Request.Params("T") Is Nothing Then
                If Request.Params("T").Trim() <> "" Then
                    hdnT.Value = Request.Params("T").Trim().ToUpper()
                End If
            End If

            If hdnU.Value <> "" AndAlso hdnP.Value <> "" AndAlso hdnPview.Value <> "" AndAlso hdnT.Value <> "" Then
                If hdnPview.Value = "ProUp" Then
                    Dim sPan As String = Nothing, sDob As String = Nothing, sDesig As String = Nothing, sNewPwd As String = Nothing, sMobNo As String = Nothing, sEmail As String = Nothing
                    If Not Request.Params("PAN") Is Nothing Then
                        If Request.Params("PAN").Trim() <> "" Then
                            sPan = Request.Params("PAN").Trim().ToUpper()
                        End If
                    End If
                    If Not Request.Params("DOB") Is Nothing Then
                        If Request.Params("DOB").Trim() <> "" Then
                            sDob = Request.Params("DOB").Trim()
                        End If
                    End If
                    If Not Request.Params("DESIG") Is Nothing Then
                        If Request.Params("DESIG").Trim() <> "" Then
                            sDesig = Request.Params("DESIG").Trim()
                        End If
                    End If
                    If Not Request.Params("NPwd") Is Nothing Then
                        If Request.Params("NPwd").Trim() <> "" Then
                            sNewPwd = Request.Params("NPwd").Trim()
                        End If
                    End If
                    If Not Request.Params("Mob") Is Nothing Then
                        If Request.Params("Mob").Trim() <> "" Then
                            sMobNo = Request.Params("Mob").Trim()
                        End If
                    End If
                    If Not Request.Params("Email") Is Nothing Then
                        If Request.Params("Email").Trim() <> "" Then
                            sEmail = Request.Params("Email").Trim()
                        End If
                    End If
                    If sPan Is Nothing OrElse sDob Is Nothing OrElse sDesig Is Nothing OrElse sNewPwd Is Nothing OrElse sMobNo Is Nothing OrElse sEmail Is Nothing Then
                        ShowOutput("<center><b><span class=""clsRed"">INVALID USE OF URL....</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    If sPan.Length <> 10 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid PAN Of Authorised Person</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    If sDob.Length <> 11 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid DOB Of Authorised Person</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    If sMobNo.Length <> 10 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid Mobile Number</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    Session("Pan") = sPan
                    Session("DOB") = sDob
                    Session("Desig") = sDesig
                    Session("NewPwd") = sNewPwd
                    Session("Mob") = sMobNo
                    Session("Email") = sEmail
                ElseIf hdnPview.Value = "Conso" OrElse hdnPview.Value = "Just" OrElse hdnPview.Value = "Req16A" OrElse hdnPview.Value = "Req16" OrElse hdnPview.Value = "Req27D" Then
                    Dim sFY As String = Nothing, sQtr As String = Nothing, sFormType As String = Nothing
                    Dim sRecNo As String = Nothing, sBsrCode As String = Nothing, sChallanNo As String = Nothing
                    Dim sChallanDate As String = Nothing, sChallanAmt As String = Nothing
                    Dim sPans As String = Nothing
                    Dim sAmts As String = Nothing
                    Dim sPan1 As String = Nothing
                    Dim sPan2 As String = Nothing
                    Dim sPan3 As String = Nothing
                    Dim sAmt1 As String = Nothing
                    Dim sAmt2 As String = Nothing
                    Dim sAmt3 As String = Nothing

                    If Not Request.Params("FY") Is Nothing Then
                        If Request.Params("FY").Trim() <> "" Then
                            sFY = Request.Params("FY").Trim()
                        End If
                    End If
                    If Not Request.Params("Q") Is Nothing Then
                        If Request.Params("Q").Trim() <> "" Then
                            sQtr = Request.Params("Q").Trim()
                        End If
                    End If
                    If Not Request.Params("FT") Is Nothing Then
                        If Request.Params("FT").Trim() <> "" Then
                            sFormType = Request.Params("FT").Trim()
                        End If
                    End If

                    If Not Request.Params("RN") Is Nothing Then
                        If Request.Params("RN").Trim() <> "" Then
                            sRecNo = Request.Params("RN").Trim()
                        End If
                    End If
                    If Not Request.Params("BC") Is Nothing Then
                        If Request.Params("BC").Trim() <> "" Then
                            sBsrCode = Request.Params("BC").Trim()
                        End If
                    End If
                    If Not Request.Params("CN") Is Nothing Then
                        If Request.Params("CN").Trim() <> "" Then
                            sChallanNo = Request.Params("CN").Trim().ToUpper()
                        End If
                    End If
                    If Not Request.Params("CD") Is Nothing Then
                        If Request.Params("CD").Trim() <> "" Then
                            sChallanDate = Request.Params("CD").Trim()
                        End If
                    End If
                    If Not Request.Params("CA") Is Nothing Then
                        If Request.Params("CA").Trim() <> "" Then
                            sChallanAmt = Request.Params("CA").Trim()
                        End If
                    End If
                    If Not Request.Params("P123") Is Nothing Then
                        If Request.Params("P123").Trim() <> "" Then
                            sPans = Request.Params("P123").Trim().ToUpper()
                        End If
                    End If
                    If Not Request.Params("A123") Is Nothing Then
                        If Request.Params("A123").Trim() <> "" Then
                            sAmts = Request.Params("A123").Trim()
                        End If
                    End If
                    If sFY Is Nothing OrElse sQtr Is Nothing OrElse sFormType Is Nothing OrElse sRecNo Is Nothing OrElse sBsrCode Is Nothing OrElse sChallanNo Is Nothing OrElse sChallanDate Is Nothing OrElse sChallanAmt Is Nothing OrElse sPans Is Nothing OrElse sAmts Is Nothing Then
                        ShowOutput("<center><b><span class=""clsRed"">INVALID USE OF URL....</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    Dim aSeparator(0) As Char, aPans() As String
                    aSeparator(0) = "$"
                    ' Two more "$" give the missing PANs and amounts as empty, when fewer than three are listed.
                    aPans = (sPans & "$$").Split(aSeparator)
                    Dim aAmts() As String = (sAmts & "$$").Split(aSeparator)
                    sPan1 = Trim(aPans.GetValue(0))
                    sPan2 = Trim(aPans.GetValue(1))
                    sPan3 = Trim(aPans.GetValue(2))
                    sAmt1 = Trim(aAmts.GetValue(0))
                    sAmt2 = Trim(aAmts.GetValue(1))
                    sAmt3 = Trim(aAmts.GetValue(2))


                    If sRecNo.Length <> 15 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid Provisional Receipt Number(Token No.)</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    If sBsrCode.Length <> 7 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid BSR Code...<br/>Please check the BSR code of the bank branch through which remittance is made</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    If sChallanDate.Length <> 11 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid Date of Deposit</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    If sPan1.Length <> 10 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid PAN Number</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    Session("Fyr") = sFY
                    Session("Qtr") = sQtr
                    Session("Frmtype") = sFormType
                    Session("RcptNo") = sRecNo
                    Session("BsrCode") = sBsrCode
                    Session("CNo") = sChallanNo
                    Session("Cdate") = sChallanDate
                    Session("CAmt") = sChallanAmt
                    Session("P1") = sPan1
                    Session("P2") = sPan2
                    Session("P3") = sPan3
                    Session("A1") = sAmt1
                    Session("A2") = sAmt2
                    Session("A3") = sAmt3

                ElseIf hdnPview.Value.Contains("SpDown") Then
                    Dim aSeparator(0) As Char, aParts() As String
                    aSeparator(0) = "$"
                    aParts = (hdnPview.Value & "$$$$").Split(aSeparator)
                    'SpDown,Fy,Quarter,FormType,DownloadType
                    Dim sFy As String = Trim(aParts.GetValue(1))
                    Dim sQtr As String = Trim(aParts.GetValue(2))
                    Dim sFormType As String = Trim(aParts.GetValue(3))
                    Dim sDownType As String = Trim(aParts.GetValue(4))
                    If sFy = "" OrElse sQtr = "" OrElse sFormType = "" OrElse sDownType = "" Then
                        ShowOutput("<center><b><span class=""clsRed"">INVALID USE OF URL....</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        Exit Sub
                    End If
                    Session("SpSess") = hdnPview.Value.Trim
                    hdnPview.Value = "SpDown"
                ElseIf hdnPview.Value.Contains("PList") Then
                    Dim aSeparator(0) As Char, aParts() As String
                    aSeparator(0) = "$"
                    aParts = (hdnPview.Value & "$").Split(aSeparator)
                    Session("PlistPath") = aParts(1).Trim()
                    hdnPview.Value = "Plist"

                End If
            Else
                ShowOutput("<center><b><span class=""clsRed"">Missing Login Information....</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                Exit Sub
            End If
            spnInfo.InnerHtml = "Processing Please Wait..............."
            Panel1.Visible = False
            Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "Init();", True)
        End If
    End Sub


    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sPageHtml As String = Nothing
        Dim sPostUrl As String = Nothing
        Dim sRefUrl As String = Nothing
        Dim iImageFileSize As Long = Nothing
        Dim objResp As HttpWebResponse = Nothing
        Dim sResult As String = ObjM.ChkInternet()
        If sResult <> "OK" Then
            spnInfo.InnerText = sResult
            Panel1.Visible = False
            Exit Sub
        End If
        Try
            If hdn1.Value = "" Then
                sRefUrl = "https://www.tdscpc.gov.in/app/login.xhtml"
                sPostUrl = "https://www.tdscpc.gov.in/app/srv/GetCaptchaImg"
                objResp = ObjM.GetWebResponse(sPostUrl, sRefUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml, */*", ccCookie, Nothing, Nothing)
                iImageFileSize = objResp.ContentLength
                Session("Cc") = ccCookie
                Dim binStream As Stream = objResp.GetResponseStream()
                'Creating image 
                ReadCapchaFile(binStream, iImageFileSize)
                objResp.Close()
                Panel1.Visible = True
                spnInfo.InnerText = ""
                Exit Sub
            ElseIf hdn1.Value = "2" Then
                Dim sUrlQuery As String = hdnUrl.Value
                sRefUrl = "https://www.tdscpc.gov.in/app/login.xhtml"

                sPostUrl = "https://www.tdscpc.gov.in/app/srv/GetCaptchaImg" + "?" + sUrlQuery
                Dim ccCookie As CookieContainer = DirectCast(Session("Cc"), CookieContainer)
                Session("Cc") = Nothing
                objResp = ObjM.GetWebResponse(sPostUrl, sRefUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml, */*", ccCookie, Nothing, Nothing)
                iImageFileSize = objResp.ContentLength
                Session("Cc") = ccCookie
                Dim binStream As Stream = objResp.GetResponseStream()
                'Creating image 
                ReadCapchaFile(binStream, iImageFileSize)
                objResp.Close()
                Response.Flush()
                Exit Sub
            End If
        Catch ex As Exception
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "<br/>" & ex.Message & "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Panel1.Visible = False
            Exit Sub
        End Try

        sPostString = String.Empty
        sPostString += "username=" + HttpUtility.UrlEncode(hdnU.Value.Trim)
        sPostString += "&j_username=" + HttpUtility.UrlEncode(hdnU.Value.Trim + "^" + hdnT.Value.Trim)
        sPostString += "&j_password=" + HttpUtility.UrlEncode(hdnP.Value.Trim)
        sPostString += "&j_tanPan=" + HttpUtility.UrlEncode(hdnT.Value.Trim)
        sPostString += "&j_captcha=" + HttpUtility.UrlEncode(hdn1.Value.Trim)
        sPostString += "&clickLogin=Go"
        sRefUrl = "https://www.tdscpc.gov.in/app/login.xhtml"
        sPostUrl = "https://www.tdscpc.gov.in/app/j_security_check"
        Dim ccLogin As CookieContainer = DirectCast(Session("Cc"), CookieContainer)
        Try
            sPageHtml = ObjM.GetWebResponseString(sPostUrl, sRefUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccLogin, "application/x-www-form-urlencoded", sPostString)
            Session.Remove("Cc")
            Session("Cc") = ccLogin
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Panel1.Visible = False
            Exit Sub
        End Try
        If sPageHtml.Contains("loginForm") Then
            sPageHtml = ObjM.getSpanError(sPageHtml, "err_Summary")
            ShowOutput("<center><b><span class=""clsRed"">" + sPageHtml + "</span><br /><br />Incorrect User ID And Password</b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Panel1.Visible = False
            Exit Sub
        Else
            If hdnPview.Value = "Down" Then
                Response.Redirect("DownAll.aspx")
            ElseIf hdnPview.Value = "ProUp" Then
                Response.Redirect("ProUpdate.aspx")
            ElseIf hdnPview.Value = "Conso" Then
                Response.Redirect("ConsoReq.aspx")
            ElseIf hdnPview.Value = "Just" Then
                Response.Redirect("JustiReq.aspx")
            ElseIf hdnPview.Value = "Req16A" Then
                Response.Redirect("Req16A.aspx")
            ElseIf hdnPview.Value = "Req16" Then
                Response.Redirect("ReqFrm16.aspx")
            ElseIf hdnPview.Value = "Req27D" Then
                Response.Redirect("Req27D.aspx")
            ElseIf hdnPview.Value = "CDown" Then
                Response.Redirect("DownAll.aspx?Dtype=CFAA")
            ElseIf hdnPview.Value = "DefDown" Then
                Response.Redirect("DownAll.aspx?Dtype=JFD")
            ElseIf hdnPview.Value = "16ADown" Then
                Response.Redirect("DownAll.aspx?Dtype=16AFD")
            ElseIf hdnPview.Value = "16Down" Then
                Response.Redirect("DownAll.aspx?Dtype=16FD")
            ElseIf hdnPview.Value = "SpDown" Then
                Response.Redirect("DownAll.aspx?Dtype=SpDown")
            ElseIf hdnPview.Value = "Plist" Then
                Response.Redirect("PanVerification.aspx")
            End If
        End If
    End Sub
    Public Sub ReadCapchaFile(ByVal str As Stream, ByVal imgSize As Long)
        Dim aFilename As String = "tt.png"

        Dim aPath As String = Server.MapPath("~/CapchaIM/")
        If Not System.IO.Directory.Exists(aPath) Then
            Directory.CreateDirectory(aPath)
        End If
        Dim savePath As String = aPath + aFilename
        Dim Buffer As Byte() = New Byte(imgSize - 1) {}

        Dim length As Integer = Buffer.Length
        Dim bytesRead As Integer = 0

        ' Read the file into a Byte array 
        While length > 0
            ' load the Buffer 
            Dim n As Integer = str.Read(Buffer, bytesRead, length)

            ' if at file-end then leave the while... 
            If n = 0 Then
                Exit While
            End If

            bytesRead += n
            length -= n
        End While

        ' Create new FileStream, then write all Buffered [Byte]s to file. 
        Dim fs As New FileStream(savePath, FileMode.OpenOrCreate, FileAccess.Write)
        fs.Write(Buffer, 0, bytesRead)
        fs.Close()
    End Sub
    Private Sub ShowOutput(ByVal sOutput As String)
        dvResult.InnerHtml = sOutput
    End Sub

End Class
