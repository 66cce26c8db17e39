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

      Dim a1 As String = Nothing ' ID
      Dim a2 As String = Nothing ' PWD
      Dim a3 As String = Nothing ' TAN
      Dim a4 As String = Nothing ' RRN NO
      Dim a5 As String = Nothing ' Period
      Dim a6 As String = Nothing ' FY
      Dim a7 As String = Nothing ' BSR Code
      Dim a8 As String = Nothing ' Challan No
      Dim a9 As String = Nothing ' Challan Date
      Dim a10 As String = Nothing ' Challan Amt
      Dim a11 As String = Nothing ' PAN NO (123)
      Dim a12 As String = Nothing ' PAN AMT (123)

      If Not Request.Params("a1") Is Nothing Then
        If Request.Params("a1").Trim() <> "" Then
          a1 = Request.Params("a1").Trim().ToUpper() ' ID NO
        End If
      End If

      If Not Request.Params("a2") Is Nothing Then
        If Request.Params("a2").Trim() <> "" Then
          a2 = Request.Params("a2").Trim() ' PWD
        End If
      End If

      If Not Request.Params("a3") Is Nothing Then
        If Request.Params("a3").Trim() <> "" Then
          a3 = Request.Params("a3").Trim().ToUpper() ' TAN NO
        End If
      End If

      If Not Request.Params("a4") Is Nothing Then
        If Request.Params("a4").Trim() <> "" Then
          a4 = Request.Params("a4").Trim() ' RRN NO
        End If
      End If

      If Not Request.Params("a5") Is Nothing Then
        If Request.Params("a5").Trim() <> "" Then
          a5 = Request.Params("a5").Trim().ToUpper() ' Period
        End If
      End If

      If Not Request.Params("a6") Is Nothing Then
        If Request.Params("a6").Trim() <> "" Then
          a6 = Request.Params("a6").Trim() ' FY
        End If
      End If

      If Not Request.Params("BCode") Is Nothing Then
        If Request.Params("BCode").Trim() <> "" Then
          a7 = Request.Params("BCode").Trim() ' BSR Code
        End If
      End If

      If Not Request.Params("CNo") Is Nothing Then
        If Request.Params("CNo").Trim() <> "" Then
          a8 = Request.Params("CNo").Trim().ToUpper() ' Chalan No
        End If
      End If

      If Not Request.Params("CDate") Is Nothing Then
        If Request.Params("CDate").Trim() <> "" Then
          a9 = Request.Params("CDate").Trim() ' Challan Date
        End If
      End If

      If Not Request.Params("CAmt") Is Nothing Then
        If Request.Params("CAmt").Trim() <> "" Then
          a10 = Request.Params("CAmt").Trim() ' Challan Amt
        End If
      End If

      If Not Request.Params("P123") Is Nothing Then
        If Request.Params("P123").Trim() <> "" Then
          a11 = Request.Params("P123").Trim().ToUpper() ' PAN NO 123
        End If
      End If

      If Not Request.Params("A123") Is Nothing Then
        If Request.Params("A123").Trim() <> "" Then
          a12 = Request.Params("A123").Trim() ' PAN AMT 123
        End If
      End If

      Dim strarry1 As Array
      Dim strarry2 As Array
      Dim P1 As String
      Dim P2 As String
      Dim P3 As String
      Dim Amt1 As String
      Dim Amt2 As String
      Dim Amt3 As String

      Dim splitData As Char() = New Char(0) {}
      splitData(0) = "$"c
      ' Two more "$" give the missing PANs and amounts as empty, when fewer than three (or none) are listed.
      strarry1 = (a11 & "$$").Split(splitData)
      strarry2 = (a12 & "$$").Split(splitData)

      P1 = Trim(CStr(strarry1.GetValue(0)))
      P2 = Trim(CStr(strarry1.GetValue(1)))
      P3 = Trim(CStr(strarry1.GetValue(2)))
      Amt1 = Trim(CStr(strarry2.GetValue(0)))
      Amt2 = Trim(CStr(strarry2.GetValue(1)))
      Amt3 = Trim(CStr(strarry2.GetValue(2)))

      If Len(a4) <> 15 Then
        ShowOutput("<center><b><span class=""clsRed"">Invalid Provisional Receipt Number(Token No.)</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
        Exit Sub
      End If

      If Len(a7) <> 7 Then
        ShowOutput("<center><b><span class=""clsRed"">Invalid BSR Code...<br/>Please check the BSR code of the bank branch through which remittance is made</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
        Exit Sub
      End If

      If Len(a9) <> 10 Then
        ShowOutput("<center><b><span class=""clsRed"">Invalid Date of Deposit</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
        Exit Sub
      End If

      If P1.Length <> 10 Then
        ShowOutput("<center><b><span class=""clsRed"">Invalid PAN Number...<br />Please check your PAN Number</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
        Exit Sub
      End If

      Dim sResponse As String = Nothing

      sResponse = Checklogin(a1, a2, a3, a4, a5, a6, a8, a10, Amt1)

      If sResponse <> "OK" Then
        spnInfo.InnerText = sResponse
        Exit Sub
      End If

      LoginTAN(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, P1, P2, P3, Amt1, Amt2, Amt3)

    End If
  End Sub

  Private Function Checklogin(ByVal a1 As String, ByVal a2 As String, ByVal a3 As String, ByVal a4 As String, ByVal a5 As String, ByVal a6 As String, ByVal a7 As String, ByVal a8 As String, ByVal a9 As String) As String
    Try
      Dim request As HttpWebRequest = CType(WebRequest.Create("http://www.google.com"), HttpWebRequest)
      request.Timeout = 30000
      Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
      response.Close()
      request.Abort()
    Catch
      Return "You are not Connected to Internet.Please check your Internet Connection to use Online Activities..."
    End Try

    If a1 IsNot Nothing And a2 IsNot Nothing And a3 IsNot Nothing And a4 IsNot Nothing And a5 IsNot Nothing And a6 IsNot Nothing And a7 IsNot Nothing And a8 IsNot Nothing And a9 IsNot Nothing Then
      Return "OK"
    Else
      Return "Login Information Missing. Please make sure you have entered Correct Information "
    End If

  End Function

  Private Sub LoginTAN(ByVal UId As String, ByVal passwrd As String, ByVal TAN As String, ByVal RRN As String, ByVal Period As String, ByVal Fyear As String, ByVal BsrCode As String, ByVal ChallanNo As String, ByVal ChallanDate As String, ByVal ChallanAmt As String, ByVal Pan1 As String, ByVal Pan2 As String, ByVal Pan3 As String, ByVal Amt1 As String, ByVal Amt2 As String, ByVal Amt3 As String)

    Dim webStuff1, GetPostUrl, GetRespCookie, GetRespCookie1, GetRespCookie2, GetWorkingCookie, sTestcode, sReference, sTestCookie As String : Dim ResStr1 As HttpWebResponse : Dim ResponseStringRes1, ResponseStringUL As String

    Try
      webStuff1 = ObjM.GetWebResponseString("https://onlineservices.tin.nsdl.com/TIN/JSP/security/TanLogin.jsp", Nothing, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml, */*", ccCookie, Nothing, Nothing)
      GetPostUrl = "https://onlineservices.tin.nsdl.com" + ObjM.getposturl(webStuff1).Trim()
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
      webStuff1 = ObjM.GetWebResponseString(GetPostUrl, "https://onlineservices.tin.nsdl.com/TIN/JSP/security/TanLogin.jsp", "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
    Catch
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try

    If webStuff1.Contains("Following errors occured while processing") AndAlso webStuff1.Contains("LOGIN") Then
      ResponseStringUL = ObjM.getUL(webStuff1, "logonForm")
      ShowOutput("<center><b><span class=""clsRed"">Following errors occured while processing:<br/>" + ResponseStringUL + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End If

    Dim matchCollections As CookieCollection = ccCookie.GetCookies(New Uri(GetPostUrl))


    Try
      GetRespCookie = matchCollections.Item(0).ToString
      GetRespCookie1 = matchCollections.Item(1).ToString
      GetRespCookie2 = matchCollections.Item(2).ToString
    Catch
      ' The site did not set its three session cookies: the login did not go through.
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try

    GetWorkingCookie = GetRespCookie + ";" + GetRespCookie1 + ";" + GetRespCookie2

    sTestcode = ObjM.getcode(webStuff1)

    sReference = "https://onlineservices.tin.nsdl.com/TIN/CommonKYC.do?ID=" + sTestcode + "&getName=ConsolidatedFileRequest"


    Try
      ResStr1 = ObjM.GetWebResponse1(sReference, GetPostUrl, "GET", "text/html,application/xhtml+xml,application/xml,text/css,*/*", GetWorkingCookie, Nothing, Nothing)
      sTestCookie = ResStr1.Headers("Set-Cookie").ToString
      webStuff1 = (New StreamReader(ResStr1.GetResponseStream)).ReadToEnd()
      ResStr1.Close()

      GetWorkingCookie = sTestCookie + ";" + GetRespCookie1 + ";" + GetRespCookie2
      sTestcode = ObjM.getcode(webStuff1)

    Catch
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sTestcode
      Try
        ResStr1 = ObjM.GetWebResponse1(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
        ResStr1.Close()
      Catch
      End Try
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try


    GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sTestcode + "&type=ConsolidatedFileRequest"
    sReference = "https://onlineservices.tin.nsdl.com/TIN/CommonKYC.do?ID=" + sTestcode + "&getName=ConsolidatedFileRequest"
    sPostString = String.Empty
    sPostString = sPostString + "stmtRRRNo=" + RRN.Trim()
    sPostString = sPostString + "&stmtPeriod=" + Period.Trim()
    sPostString = sPostString + "&stmtFinyr=" + Fyear.Trim()
    sPostString = sPostString + "&submit=Submit"

    Try
      ResStr1 = ObjM.GetWebResponse1(GetPostUrl, sReference, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, "application/x-www-form-urlencoded", sPostString)
      sTestCookie = ResStr1.Headers("Set-Cookie").ToString
      webStuff1 = (New StreamReader(ResStr1.GetResponseStream)).ReadToEnd()
      ResStr1.Close()

      GetWorkingCookie = sTestCookie + ";" + GetRespCookie1 + ";" + GetRespCookie2
      sTestcode = ObjM.getcode(webStuff1)
    Catch
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sTestcode
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/CommonKYC.do?ID=" + sTestcode + "&getName=ConsolidatedFileRequest"
      Try
        ResStr1 = ObjM.GetWebResponse1(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
        ResStr1.Close()
      Catch
      End Try
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try

    If webStuff1.Contains("Following errors occured while processing") AndAlso webStuff1.Contains("Token Number") Then
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sTestcode
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/CommonKYC.do?ID=" + sTestcode + "&getName=ConsolidatedFileRequest"
      ResStr1 = ObjM.GetWebResponse1(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
      ResStr1.Close()

      ResponseStringUL = ObjM.getUL(webStuff1, "commonKYCValidateStatement")
      ShowOutput("<center><b><span class=""clsRed"">Following errors occured while processing:<br/>" + ResponseStringUL + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End If

    GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/SubmitKYC.do?ID=" + sTestcode + "&type=CommonKYC"
    sReference = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sTestcode + "&type=ConsolidatedFileRequest"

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
      ResStr1 = ObjM.GetWebResponse1(GetPostUrl, sReference, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, "application/x-www-form-urlencoded", sPostString)
      sTestCookie = ResStr1.Headers("Set-Cookie").ToString
      webStuff1 = (New StreamReader(ResStr1.GetResponseStream)).ReadToEnd()
      ResStr1.Close()

      GetWorkingCookie = sTestCookie + ";" + GetRespCookie1 + ";" + GetRespCookie2
      sTestcode = ObjM.getcode(webStuff1)
    Catch
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sTestcode
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sTestcode + "&type=ConsolidatedFileRequest"
      Try
        ResStr1 = ObjM.GetWebResponse1(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
        ResStr1.Close()
      Catch
      End Try
      ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End Try

    If webStuff1.Contains("Following errors occured while processing") Then
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sTestcode
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sTestcode + "&type=ConsolidatedFileRequest"
      ResStr1 = ObjM.GetWebResponse1(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
      ResStr1.Close()
      ResponseStringUL = ObjM.getUL(webStuff1, "commonKYCForm")
      ShowOutput("<center><b><span class=""clsRed"">Following errors occured while processing:<br/>" + ResponseStringUL + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End If

    If webStuff1.Contains("id=""KycFailed""") Then
      sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sTestcode
      GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/ValidateKYCDtls.do?ID=" + sTestcode + "&type=ConsolidatedFileRequest"
      ResStr1 = ObjM.GetWebResponse1(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
      ResStr1.Close()

      ResponseStringUL = ObjM.GetDivInnTEXT(webStuff1, "KycFailed")
      ShowOutput("<center><b><span class=""clsRed"">Following errors occured while processing:<br/>" + ResponseStringUL + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
      Exit Sub
    End If

    sReference = "https://onlineservices.tin.nsdl.com/TIN/Log-Off.do?ID=" + sTestcode
    GetPostUrl = "https://onlineservices.tin.nsdl.com/TIN/SubmitKYC.do?ID=" + sTestcode + "&type=CommonKYC"
    ResStr1 = ObjM.GetWebResponse1(sReference, GetPostUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", GetWorkingCookie, Nothing, Nothing)
    ResStr1.Close()

    ResponseStringRes1 = ObjM.getRefNO(webStuff1, "commonKYCRequestForm")
    ShowOutput("<center><b>" + ResponseStringRes1 + "</b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")

  End Sub

  Private Sub ShowOutput(ByVal sOutput As String)
    dvResult.InnerHtml = sOutput
  End Sub

End Class
