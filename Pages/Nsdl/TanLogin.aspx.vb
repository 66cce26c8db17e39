Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Threading
Imports System.Net
Imports System.IO

Public Class TanLogin
  Inherits System.Web.UI.Page

  Protected spnInfo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
  Protected dvResult As Global.System.Web.UI.HtmlControls.HtmlGenericControl
  Protected form1 As Global.System.Web.UI.HtmlControls.HtmlForm

  Dim ccCookie As New CookieContainer
  Dim sPostString As String = String.Empty
  Private ObjM As New SolviNo.Mastvat1()

  Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    If Not IsPostBack Then

      Dim UId As String = Nothing ' ID
      Dim passwrd As String = Nothing ' PWD
      Dim TAN As String = Nothing ' TAN
      Dim RRN As String = Nothing ' RRN NO
      Dim Period As String = Nothing ' Period
      Dim Fyear As String = Nothing ' FY
      Dim BsrCode As String = Nothing ' BSR Code
      Dim ChallanNo As String = Nothing ' Challan No
      Dim ChallanDate As String = Nothing ' Challan Date
      Dim ChallanAmt As String = Nothing ' Challan Amt
      Dim PanList As String = Nothing ' PAN NO (123)
      Dim AmtList As String = Nothing ' PAN AMT (123)

      If Not Request.Params("a1") Is Nothing Then
        If Request.Params("a1").Trim() <> "" Then
          UId = Request.Params("a1").Trim().ToUpper() ' ID NO
        End If
      End If

      If Not Request.Params("a2") Is Nothing Then
        If Request.Params("a2").Trim() <> "" Then
          passwrd = Request.Params("a2").Trim() ' PWD
        End If
      End If

      If Not Request.Params("a3") Is Nothing Then
        If Request.Params("a3").Trim() <> "" Then
          TAN = Request.Params("a3").Trim().ToUpper() ' TAN NO
        End If
      End If

      If Not Request.Params("a4") Is Nothing Then
        If Request.Params("a4").Trim() <> "" Then
          RRN = Request.Params("a4").Trim() ' RRN NO
        End If
      End If

      If Not Request.Params("a5") Is Nothing Then
        If Request.Params("a5").Trim() <> "" Then
          Period = Request.Params("a5").Trim().ToUpper() ' Period
        End If
      End If

      If Not Request.Params("a6") Is Nothing Then
        If Request.Params("a6").Trim() <> "" Then
          Fyear = Request.Params("a6").Trim() ' FY
        End If
      End If

      If Not Request.Params("BCode") Is Nothing Then
        If Request.Params("BCode").Trim() <> "" Then
          BsrCode = Request.Params("BCode").Trim() ' BSR Code
        End If
      End If

      If Not Request.Params("CNo") Is Nothing Then
        If Request.Params("CNo").Trim() <> "" Then
          ChallanNo = Request.Params("CNo").Trim().ToUpper() ' Chalan No
        End If
      End If

      If Not Request.Params("CDate") Is Nothing Then
        If Request.Params("CDate").Trim() <> "" Then
          ChallanDate = Request.Params("CDate").Trim() ' Challan Date
        End If
      End If

      If Not Request.Params("CAmt") Is Nothing Then
        If Request.Params("CAmt").Trim() <> "" Then
          ChallanAmt = Request.Params("CAmt").Trim() ' Challan Amt
        End If
      End If

      If Not Request.Params("P123") Is Nothing Then
        If Request.Params("P123").Trim() <> "" Then
          PanList = Request.Params("P123").Trim().ToUpper() ' PAN NO 123
        End If
      End If

      If Not Request.Params("A123") Is Nothing Then
        If Request.Params("A123").Trim() <> "" Then
          AmtList = Request.Params("A123").Trim() ' PAN AMT 123
        End If
      End If

      Dim Pans As Array
      Dim Amts As Array
      Dim P1 As String
      Dim P2 As String
      Dim P3 As String
      Dim Amt1 As String
      Dim Amt2 As String
      Dim Amt3 As String

      Dim splitData As Char() = New Char(0) {}
      splitData(0) = "$"c
      ' Two more "$" give the missing PANs and amounts as empty, when fewer than three (or none) are listed.
      Pans = (PanList & "$$").Split(splitData)
      Amts = (AmtList & "$$").Split(splitData)

      P1 = Trim(CStr(Pans.GetValue(0)))
      P2 = Trim(CStr(Pans.GetValue(1)))
      P3 = Trim(CStr(Pans.GetValue(2)))
      Amt1 = Trim(CStr(Amts.GetValue(0)))
      Amt2 = Trim(CStr(Amts.GetValue(1)))
      Amt3 = Trim(CStr(Amts.GetValue(2)))

      If Len(RRN) <> 15 Then
        ShowOutput("<center><b><span class=""clsRed"">Invalid Provisional Receipt Number(Token No.)</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
        Exit Sub
      End If

      If Len(BsrCode) <> 7 Then
        ShowOutput("<center><b><span class=""clsRed"">Invalid BSR Code...<br/>Please check the BSR code of the bank branch through which remittance is made</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
        Exit Sub
      End If

      If Len(ChallanDate) <> 10 Then
        ShowOutput("<center><b><span class=""clsRed"">Invalid Date of Deposit</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
        Exit Sub
      End If

      If P1.Length <> 10 Then
        ShowOutput("<center><b><span class=""clsRed"">Invalid PAN Number...<br />Please check your PAN Number</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
        Exit Sub
      End If

      Dim sResponse As String = Nothing

      sResponse = Checklogin(UId, passwrd, TAN, RRN, Period, Fyear, ChallanNo, ChallanAmt, Amt1)

      If sResponse <> "OK" Then
        spnInfo.InnerText = sResponse
        Exit Sub
      End If

      LoginTAN(UId, passwrd, TAN, RRN, Period, Fyear, BsrCode, ChallanNo, ChallanDate, ChallanAmt, P1, P2, P3, Amt1, Amt2, Amt3)

    End If
  End Sub

  Private Function Checklogin(ByVal UId As String, ByVal passwrd As String, ByVal TAN As String, ByVal RRN As String, ByVal Period As String, ByVal Fyear As String, ByVal ChallanNo As String, ByVal ChallanAmt As String, ByVal Amt1 As String) As String
    Try
      Dim request As HttpWebRequest = CType(WebRequest.Create("http://www.google.com"), HttpWebRequest)
      request.Timeout = 30000
      Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
      response.Close()
      request.Abort()
    Catch
      Return "You are not Connected to Internet.Please check your Internet Connection to use Online Activities..."
    End Try

    If UId IsNot Nothing And passwrd IsNot Nothing And TAN IsNot Nothing And RRN IsNot Nothing And Period IsNot Nothing And Fyear IsNot Nothing And ChallanNo IsNot Nothing And ChallanAmt IsNot Nothing And Amt1 IsNot Nothing Then
      Return "OK"
    Else
      Return "Login Information Missing. Please make sure you have entered Correct Information "
    End If

  End Function

  Private Sub LoginTAN(ByVal UId As String, ByVal passwrd As String, ByVal TAN As String, ByVal RRN As String, ByVal Period As String, ByVal Fyear As String, ByVal BsrCode As String, ByVal ChallanNo As String, ByVal ChallanDate As String, ByVal ChallanAmt As String, ByVal Pan1 As String, ByVal Pan2 As String, ByVal Pan3 As String, ByVal Amt1 As String, ByVal Amt2 As String, ByVal Amt3 As String)

    Dim sPageHtml, GetPostUrl, GetRespCookie, GetRespCookie1, GetRespCookie2, GetWorkingCookie, sSessionId, sReference, sNewCookie As String : Dim objResp As HttpWebResponse : Dim sRequestNo, ResponseStringUL As String

    Try
      sPageHtml = ObjM.GetWebResponseString("https://onlineservices.tin.nsdl.com/TIN/JSP/security/TanLogin.jsp", Nothing, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml, */*", ccCookie, Nothing, Nothing)
      GetPostUrl = "https://onlineservices.tin.nsdl.com" + ObjM.getposturl(sPageHtml).Trim()
    Catch
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try

    sPostString = String.Empty
    sPostString = sPostString + "tanuser=yes"
    sPostString = sPostString + "&usecertificate=false"
    sPostString = sPostString + "&signature="
    sPostString = sPostString + "&userType=USR2"
    sPostString = sPostString + "&userid=" + Server.UrlEncode(UId.Trim())
    sPostString = sPostString + "&password=" + Server.UrlEncode(passwrd.Trim())
    sPostString = sPostString + "&tan=" + Server.UrlEncode(TAN.Trim())
    sPostString = sPostString + "&submit=Submit"

    Try
      sPageHtml = ObjM.GetWebResponseString(GetPostUrl, "https://onlineservices.tin.nsdl.com/TIN/JSP/security/TanLogin.jsp", "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
    Catch
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try

    If sPageHtml.Contains("Following errors occured while processing") AndAlso sPageHtml.Contains("LOGIN") Then
      ResponseStringUL = ObjM.getUL(sPageHtml, "logonForm")
      ShowOutput("<center><b><span class=""clsRed"">Following errors occured while processing:<br/>" + ResponseStringUL + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End If

    Dim LoginCookies As CookieCollection = ccCookie.GetCookies(New Uri(GetPostUrl))


    Try
      GetRespCookie = LoginCookies.Item(0).ToString
      GetRespCookie1 = LoginCookies.Item(1).ToString
      GetRespCookie2 = LoginCookies.Item(2).ToString
    Catch
      ' The site did not set its three session cookies: the login did not go through.
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try

    GetWorkingCookie = GetRespCookie + ";" + GetRespCookie1 + ";" + GetRespCookie2

    sSessionId = ObjM.getSessionId(sPageHtml)

    sReference = "https://onlineservices.tin.nsdl.com/TIN/CommonKYC.do?ID=" + sSessionId + "&getName=ConsolidatedFileRequest"


    Try
      objResp = ObjM.GetWebResponseWithCookieHeader(sReference, GetPostUrl, "GET", "text/html,application/xhtml+xml,application/xml,text/css,*/*", GetWorkingCookie, Nothing, Nothing)
      sNewCookie = objResp.Headers("Set-Cookie").ToString
      sPageHtml = (New StreamReader(objResp.GetResponseStream)).ReadToEnd()
      objResp.Close()

      GetWorkingCookie = sNewCookie + ";" + GetRespCookie1 + ";" + GetRespCookie2
      sSessionId = ObjM.getSessionId(sPageHtml)

    Catch
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sSessionId
      Try
        objResp = ObjM.GetWebResponseWithCookieHeader(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
        objResp.Close()
      Catch
      End Try
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try


    GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sSessionId + "&type=ConsolidatedFileRequest"
    sReference = "https://onlineservices.tin.nsdl.com/TIN/CommonKYC.do?ID=" + sSessionId + "&getName=ConsolidatedFileRequest"
    sPostString = String.Empty
    sPostString = sPostString + "stmtRRRNo=" + RRN.Trim()
    sPostString = sPostString + "&stmtPeriod=" + Period.Trim()
    sPostString = sPostString + "&stmtFinyr=" + Fyear.Trim()
    sPostString = sPostString + "&submit=Submit"

    Try
      objResp = ObjM.GetWebResponseWithCookieHeader(GetPostUrl, sReference, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, "application/x-www-form-urlencoded", sPostString)
      sNewCookie = objResp.Headers("Set-Cookie").ToString
      sPageHtml = (New StreamReader(objResp.GetResponseStream)).ReadToEnd()
      objResp.Close()

      GetWorkingCookie = sNewCookie + ";" + GetRespCookie1 + ";" + GetRespCookie2
      sSessionId = ObjM.getSessionId(sPageHtml)
    Catch
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sSessionId
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/CommonKYC.do?ID=" + sSessionId + "&getName=ConsolidatedFileRequest"
      Try
        objResp = ObjM.GetWebResponseWithCookieHeader(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
        objResp.Close()
      Catch
      End Try
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try

    If sPageHtml.Contains("Following errors occured while processing") AndAlso sPageHtml.Contains("Token Number") Then
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sSessionId
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/CommonKYC.do?ID=" + sSessionId + "&getName=ConsolidatedFileRequest"
      objResp = ObjM.GetWebResponseWithCookieHeader(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
      objResp.Close()

      ResponseStringUL = ObjM.getUL(sPageHtml, "commonKYCValidateStatement")
      ShowOutput("<center><b><span class=""clsRed"">Following errors occured while processing:<br/>" + ResponseStringUL + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End If

    GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/SubmitKYC.do?ID=" + sSessionId + "&type=CommonKYC"
    sReference = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sSessionId + "&type=ConsolidatedFileRequest"

    sPostString = String.Empty
    sPostString = sPostString + "bsrCode=" + BsrCode.Trim()
    sPostString = sPostString + "&chalnSlNo=" + ChallanNo.Trim()
    sPostString = sPostString + "&chalnDate=" + ChallanDate.Trim()
    sPostString = sPostString + "&chalnAmt=" + ChallanAmt.Trim()
    sPostString = sPostString + "&kycPan1=" + Pan1.Trim()
    sPostString = sPostString + "&kycPan2=" + Pan2.Trim()
    sPostString = sPostString + "&kycPan3=" + Pan3.Trim()
    sPostString = sPostString + "&kycAmt1=" + Amt1.Trim()
    sPostString = sPostString + "&kycAmt2=" + Amt2.Trim()
    sPostString = sPostString + "&kycAmt3=" + Amt3.Trim()
    sPostString = sPostString + "&submit=Submit"

    Try
      objResp = ObjM.GetWebResponseWithCookieHeader(GetPostUrl, sReference, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, "application/x-www-form-urlencoded", sPostString)
      sNewCookie = objResp.Headers("Set-Cookie").ToString
      sPageHtml = (New StreamReader(objResp.GetResponseStream)).ReadToEnd()
      objResp.Close()

      GetWorkingCookie = sNewCookie + ";" + GetRespCookie1 + ";" + GetRespCookie2
      sSessionId = ObjM.getSessionId(sPageHtml)
    Catch
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sSessionId
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sSessionId + "&type=ConsolidatedFileRequest"
      Try
        objResp = ObjM.GetWebResponseWithCookieHeader(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
        objResp.Close()
      Catch
      End Try
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try

    If sPageHtml.Contains("Following errors occured while processing") Then
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sSessionId
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sSessionId + "&type=ConsolidatedFileRequest"
      objResp = ObjM.GetWebResponseWithCookieHeader(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
      objResp.Close()
      ResponseStringUL = ObjM.getUL(sPageHtml, "commonKYCForm")
      ShowOutput("<center><b><span class=""clsRed"">Following errors occured while processing:<br/>" + ResponseStringUL + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End If

    If sPageHtml.Contains("id=""KycFailed""") Then
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sSessionId
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sSessionId + "&type=ConsolidatedFileRequest"
      objResp = ObjM.GetWebResponseWithCookieHeader(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
      objResp.Close()

      ResponseStringUL = ObjM.GetDivInnTEXT(sPageHtml, "KycFailed")
      ShowOutput("<center><b><span class=""clsRed"">Following errors occured while processing:<br/>" + ResponseStringUL + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End If

    sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sSessionId
    GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/SubmitKYC.do?ID=" + sSessionId + "&type=CommonKYC"
    objResp = ObjM.GetWebResponseWithCookieHeader(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
    objResp.Close()

    sRequestNo = ObjM.getRefNO(sPageHtml, "commonKYCRequestForm")
    ShowOutput("<center><b>" + sRequestNo + "</b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")

  End Sub

  Private Sub ShowOutput(ByVal sOutput As String)
    dvResult.InnerHtml = sOutput
  End Sub

End Class
