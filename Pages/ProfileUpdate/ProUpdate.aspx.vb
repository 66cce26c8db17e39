Imports System.IO
Imports System.Threading
Imports System.Net
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext
Imports MDATDS

Partial Class ProUpdate
    Inherits System.Web.UI.Page
    Dim ObjM As New TRACESTDS
    Private ccCookie As New CookieContainer()
    Dim sPostString As String = String.Empty

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not IsPostBack Then

            If Not Request.Params("U") Is Nothing AndAlso Request.Params("U").Trim() <> "" Then
                hdnUsrId.Value = Request.Params("U").Trim().ToUpper()
            End If
            ' The passwords stay on the server, in the session, and are not written into the page.
            If Not Request.Params("P") Is Nothing AndAlso Request.Params("P").Trim() <> "" Then
                Session("ProUpdPwd") = Request.Params("P").Trim()
            End If
            If Not Request.Params("PAN") Is Nothing AndAlso Request.Params("PAN").Trim() <> "" Then
                hdnPan.Value = Request.Params("PAN").Trim().ToUpper()
            End If
            If Not Request.Params("DOB") Is Nothing AndAlso Request.Params("DOB").Trim() <> "" Then
                hdnDOB.Value = Request.Params("DOB").Trim()
            End If
            If Not Request.Params("DESIG") Is Nothing AndAlso Request.Params("DESIG").Trim() <> "" Then
                hdnDesig.Value = Request.Params("DESIG").Trim()
            End If
            If Not Request.Params("NPwd") Is Nothing AndAlso Request.Params("NPwd").Trim() <> "" Then
                Session("ProUpdNPwd") = Request.Params("NPwd").Trim()
            End If

            If Not Request.Params("Mob") Is Nothing AndAlso Request.Params("Mob").Trim() <> "" Then
                hdnMob.Value = Request.Params("Mob").Trim()
            End If

            If Not Request.Params("Email") Is Nothing AndAlso Request.Params("Email").Trim() <> "" Then
                hdnEmail.Value = Request.Params("Email").Trim()
            End If

            If hdnPan.Value.Length <> 10 Then

                ShowOutput("<center><b><span class=""clsRed"">Invalid PAN Of Authorised Person</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                Exit Sub
            End If

            If hdnDOB.Value.Length <> 11 Then

                ShowOutput("<center><b><span class=""clsRed"">Invalid DOB Of Authorised Person</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                Exit Sub
            End If

            If hdnMob.Value.Length <> 10 Then

                ShowOutput("<center><b><span class=""clsRed"">Invalid Mobile Number</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                Exit Sub
            End If


            spnInfo.InnerHtml = "Processing Please Wait..............."
            Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "Init();", True)
        End If
    End Sub
    Private Function Checklogin(sUsrId As String, sPwd As String, sDesig As String, sNwPwd As String, sEmail As String) As String
        Try
            Dim oRequest As HttpWebRequest = DirectCast(WebRequest.Create("http://www.google.com"), HttpWebRequest)
            oRequest.Timeout = 30000
            Dim oResponse As HttpWebResponse = DirectCast(oRequest.GetResponse(), HttpWebResponse)
            oResponse.Close()
            oRequest.Abort()

        Catch
            Return "You are not Connected to Internet.Please check your Internet Connection to use Online Activities..."
        End Try

        If sUsrId <> "" AndAlso sPwd <> "" AndAlso sDesig <> "" AndAlso sNwPwd <> "" AndAlso sEmail <> "" Then
            Return "OK"
        Else
            Return "INVALID USE OF URL...."
        End If
    End Function

    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sResult As String = Nothing
        Dim sUrl As String = Nothing
        Dim sRefUrl As String = Nothing
        Dim strOrgCat As String = Nothing
        Dim strOrgPAN As String = Nothing
        Dim strViewState As String = Nothing

        Dim CheckLog As String
        Dim sPwd As String = Session("ProUpdPwd") & ""
        Dim sNwPwd As String = Session("ProUpdNPwd") & ""

        CheckLog = Checklogin(hdnUsrId.Value, sPwd, hdnDesig.Value, sNwPwd, hdnEmail.Value)
        If CheckLog <> "OK" Then
            spnInfo.InnerText = CheckLog
           
            Exit Sub
        End If

        'First Load Login Page
        Try
            sUrl = "https://www.tdscpc.gov.in/app/login.xhtml"
            sResult = ObjM.GetWebResponseString(sUrl, Nothing, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml, */*", ccCookie, Nothing, Nothing)
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        'validate Login
        'Submit authenticating info

        sPostString = String.Empty
        sPostString += ("j_username=" + HttpUtility.UrlEncode(hdnUsrId.Value.Trim()))
        sPostString += ("&j_password=" + HttpUtility.UrlEncode(sPwd.Trim()))
        sPostString += "&clickLogin=Go"
        sRefUrl = sUrl
        sUrl = "https://www.tdscpc.gov.in/app/j_security_check"
        Try
            sResult = ObjM.GetWebResponseString(sUrl, sRefUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        'Check if incorrect User Name 
        If sResult.Contains("loginForm") Then
            sResult = ObjM.getSpanError(sResult, "right mandatory")
            ShowOutput("<center><b><span class=""clsRed"">" + sResult + "</span><br /><br />Incorrect User ID And Password</b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End If

        sRefUrl = "https://www.tdscpc.gov.in/app"
        sUrl = "https://www.tdscpc.gov.in/app/deam/deamprofile.xhtml"
        Try
            sResult = ObjM.GetWebResponseString(sUrl, sRefUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,application/javascript, application/ecmascript, application/x-ecmascript, */*", ccCookie, Nothing, Nothing)
            strOrgCat = ObjM.getOptionValue(sResult, "categoryOfOrg")
            strOrgPAN = ObjM.GetFieldValue(sResult, "PANOfOrg", False, False)
            strViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", False, True)
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        'Set Submit Data
        sPostString = String.Empty
        sPostString += ("categoryOfOrg=" + strOrgCat)
        sPostString += ("&PANOfOrg=" + strOrgPAN)
        sPostString += ("&PAN=" + HttpUtility.UrlEncode(hdnPan.Value.Trim()))
        sPostString += ("&dtofbirth=" + HttpUtility.UrlEncode(hdnDOB.Value.Trim()))
        sPostString += ("&designation=" + HttpUtility.UrlEncode(hdnDesig.Value.Trim()))
        sPostString += ("&new_password=" + HttpUtility.UrlEncode(sNwPwd.Trim()))
        sPostString += ("&confirm_password=" + HttpUtility.UrlEncode(sNwPwd.Trim()))
        sPostString += "&countryCode=%2B91"
        sPostString += ("&mobNo=" + HttpUtility.UrlEncode(hdnMob.Value.Trim()))
        sPostString += ("&emailId=" + HttpUtility.UrlEncode(hdnEmail.Value.Trim()))
        sPostString += "&proceed=Proceed"
        sPostString += "&deamProfileForm_SUBMIT=1"
       
        sPostString += ("&javax.faces.ViewState=" + strViewState)
        sRefUrl = sUrl
        Try
            sResult = ObjM.GetWebResponseString(sUrl, sRefUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)

            strViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", False, True)

        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try
        sPostString = String.Empty
        sPostString += "submit=Submit"
        sPostString += "&deamConfirmForm_SUBMIT=1"
        
        sPostString += ("&javax.faces.ViewState=" + strViewState)

        'Final Preview Screen
        sUrl = "https://www.tdscpc.gov.in/app/deam/deamconfirm.xhtml"

        
        Try
            If (sResult.Contains("deamConfirmForm")) Then
                sResult = ObjM.GetWebResponseString(sUrl, sRefUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
                If sResult.Contains("Registration Successful!") Then
                    ShowOutput("<center><b><span class=""clsRed"">Registration Successful!<br/><br/>Activation link and codes have been sent to your email address and mobile number.<br/>Please click on the activation link within 24 hours of receipt of email to avoid deactivation of your account.</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                    spnInfo.InnerText = ""
                Else
                    spnInfo.InnerText = ""
                    ShowOutput(sResult)
                End If

            Else
                ' The portal sent its profile form back: the details were refused, as its page says.
                spnInfo.InnerText = ""
                ShowOutput(sResult)
            End If
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try
      
    End Sub

    Private Sub ShowOutput(ByVal sOutput As String)

        dvResult.InnerHtml = sOutput
    End Sub

End Class
