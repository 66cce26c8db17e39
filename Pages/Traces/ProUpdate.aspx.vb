Imports MDATDS
Imports System.Net
Imports System.Web.Configuration

Partial Public Class ProUpdate
    Inherits System.Web.UI.Page
    Private ObjM As New TRACESTDS()
    Private ccCookie As New System.Net.CookieContainer
    Private sPostString As String = String.Empty
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not IsPostBack Then
            If Session("Cc") IsNot Nothing Then
                spnInfo.InnerHtml = "Processing Please Wait..............."
                Page.ClientScript.RegisterStartupScript(Me.Page.GetType(), "jsstring", "Init();", True)
            Else
                spnInfo.InnerHtml = "Session Expired! Please login again.... "
            End If
        End If
    End Sub

    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sBaseRes As String = Nothing
        Dim reqUrl As String = Nothing
        Dim refUrl As String = Nothing
        Dim sOrgCat As String = Nothing
        Dim sViewState As String = Nothing
        Dim sPanOrg As String = Nothing
        Dim sError As String = ObjM.ChkInternet()
        If sError <> "OK" Then
            spnInfo.InnerText = sError
            Exit Sub
        End If
        ccCookie = CType(Session("Cc"), CookieContainer)
        Session.Remove("Cc")

        Dim sPan As String = Nothing
        Dim sDob As String = Nothing
        Dim sDesig As String = Nothing
        Dim sNPwd As String = Nothing
        Dim sMob As String = Nothing
        Dim sEmail As String = Nothing
        If (Not Session("Pan") Is Nothing) AndAlso (Not Session("DOB") Is Nothing) AndAlso (Not Session("Desig") Is Nothing) AndAlso (Not Session("NewPwd") Is Nothing) AndAlso (Not Session("Mob") Is Nothing) AndAlso (Not Session("Email") Is Nothing) Then
            sPan = Session("Pan").ToString()
            sDob = Session("DOB").ToString()
            sDesig = Session("Desig").ToString()
            sNPwd = Session("NewPwd").ToString()
            sMob = Session("Mob").ToString()
            sEmail = Session("Email").ToString()

            Session.Remove("Pan")
            Session.Remove("DOB")
            Session.Remove("Desig")
            Session.Remove("NewPwd")
            Session.Remove("Mob")
            Session.Remove("Email")

        Else
            ShowOutput("<center><b><span class=""clsRed"">Session Expired! Please login again.... </span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End If
        refUrl = "https://www.tdscpc.gov.in/app"
        reqUrl = "https://www.tdscpc.gov.in/app/deam/deamprofile.xhtml"
        Try
            sBaseRes = ObjM.GetWebResponseString(reqUrl, refUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,application/javascript, application/ecmascript, application/x-ecmascript, */*", ccCookie, Nothing, Nothing)
            sOrgCat = ObjM.getOptionValue(sBaseRes, "categoryOfOrg")
            sPanOrg = ObjM.GetFieldValue(sBaseRes, "PANOfOrg", False, False)
            sViewState = ObjM.GetFieldValue(sBaseRes, "javax.faces.ViewState", False, True)
        Catch ex As Exception
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        sPostString = String.Empty

        sPostString &= "categoryOfOrg=" & sOrgCat
        sPostString &= "&PANOfOrg=" + sPanOrg
        sPostString &= "&PAN=" + HttpUtility.UrlEncode(sPan.Trim())
        sPostString &= "&dtofbirth=" + HttpUtility.UrlEncode(sDob.Trim())
        sPostString &= "&designation=" + HttpUtility.UrlEncode(sDesig.Trim())
        sPostString &= "&new_password=" + HttpUtility.UrlEncode(sNPwd.Trim())
        sPostString &= "&confirm_password=" + HttpUtility.UrlEncode(sNPwd.Trim())
        sPostString &= "&countryCode=%2B91"
        sPostString &= "&mobNo=" + HttpUtility.UrlEncode(sMob.Trim())
        sPostString &= "&emailId=" + HttpUtility.UrlEncode(sEmail.Trim())
        sPostString &= "&proceed=Proceed"
        sPostString &= "&deamProfileForm_SUBMIT=1"
        sPostString &= "&javax.faces.ViewState=" + sViewState

        refUrl = reqUrl
        reqUrl = "https://www.tdscpc.gov.in/app/deam/deamprofile.xhtml"
        Try
            sBaseRes = ObjM.GetWebResponseString(reqUrl, refUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
            sViewState = ObjM.GetFieldValue(sBaseRes, "javax.faces.ViewState", False, True)
        Catch ex As Exception
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        sPostString = String.Empty

        sPostString &= "submit=Submit"
        sPostString &= "&deamConfirmForm_SUBMIT=1"
        sPostString &= "&javax.faces.ViewState=" + sViewState

        reqUrl = "https://www.tdscpc.gov.in/app/deam/deamconfirm.xhtml"
        Try
            If sBaseRes.Contains("deamConfirmForm") Then
                sBaseRes = ObjM.GetWebResponseString(reqUrl, refUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
                If sBaseRes.Contains("Registration Successful!") Then
                    ShowOutput("<center><b><span class=""clsRed"">Registration Successful!<br/><br/>Activation link and codes have been sent to your email address and mobile number.<br/>Please click on the activation link within 24 hours of receipt of email to avoid deactivation of your account.</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                    spnInfo.InnerText = ""
                    Exit Sub
                Else
                    spnInfo.InnerText = ""
                    ShowOutput(sBaseRes)
                    Exit Sub
                End If

            Else
                ' The portal sent its profile form back: the details were refused, as its page says.
                spnInfo.InnerText = ""
                ShowOutput(sBaseRes)
            End If

        Catch ex As Exception
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try
    End Sub
    Private Sub ShowOutput(ByVal sOutput As String)
        dvResult.InnerHtml = sOutput
    End Sub
End Class
