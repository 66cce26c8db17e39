Imports MDATDS
Imports System.Net
Imports System.Web.Configuration

Partial Public Class JustiReq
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
        Dim sTan As String = Nothing
        Dim sViewState As String = Nothing
        Dim sAuth As String = Nothing
        Dim sError As String = ObjM.ChkInternet()
        If sError <> "OK" Then
            spnInfo.InnerText = sError
            Exit Sub
        End If
        ccCookie = CType(Session("Cc"), CookieContainer)
        Session.Remove("Cc")

        Dim sFyr As String = Nothing
        Dim sQtr As String = Nothing
        Dim sFrmtype As String = Nothing
        Dim sRcptNo As String = Nothing
        Dim sBsrCode As String = Nothing
        Dim sCNo As String = Nothing
        Dim sCdate As String = Nothing
        Dim sCAmt As String = Nothing
        Dim sP1 As String = Nothing
        Dim sP2 As String = Nothing
        Dim sP3 As String = Nothing
        Dim sA1 As String = Nothing
        Dim sA2 As String = Nothing
        Dim sA3 As String = Nothing

        If (Not Session("Fyr") Is Nothing) AndAlso (Not Session("Qtr") Is Nothing) AndAlso (Not Session("Frmtype") Is Nothing) AndAlso (Not Session("RcptNo") Is Nothing) AndAlso (Not Session("BsrCode") Is Nothing) AndAlso (Not Session("CNo") Is Nothing) AndAlso (Not Session("Cdate") Is Nothing) AndAlso (Not Session("CAmt") Is Nothing) AndAlso (Not Session("P1") Is Nothing) AndAlso (Not Session("P2") Is Nothing) AndAlso (Not Session("P3") Is Nothing) AndAlso (Not Session("A1") Is Nothing) AndAlso (Not Session("A2") Is Nothing) AndAlso (Not Session("A3") Is Nothing) Then
            sFyr = Session("Fyr").ToString()
            sQtr = Session("Qtr").ToString()
            sFrmtype = Session("Frmtype").ToString()
            sRcptNo = Session("RcptNo").ToString()
            sBsrCode = Session("BsrCode").ToString()
            sCNo = Session("CNo").ToString()
            sCdate = Session("Cdate").ToString()
            sCAmt = Session("CAmt").ToString()
            sP1 = Session("P1").ToString()
            sP2 = Session("P2").ToString()
            sP3 = Session("P3").ToString()
            sA1 = Session("A1").ToString()
            sA2 = Session("A2").ToString()
            sA3 = Session("A3").ToString()

            Session.Remove("Fyr")
            Session.Remove("Qtr")
            Session.Remove("Frmtype")
            Session.Remove("RcptNo")
            Session.Remove("BsrCode")
            Session.Remove("CNo")
            Session.Remove("Cdate")
            Session.Remove("CAmt")
            Session.Remove("P1")
            Session.Remove("P2")
            Session.Remove("P3")
            Session.Remove("A1")
            Session.Remove("A2")
            Session.Remove("A3")
        Else
            ShowOutput("<center><b><span class=""clsRed"">Session Expired! Please login again.... </span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End If
        refUrl = "https://www.tdscpc.gov.in/app"
        reqUrl = "https://www.tdscpc.gov.in/app/ded/justrepdwnld.xhtml"
        Try
            sBaseRes = ObjM.GetWebResponseString(reqUrl, refUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,application/javascript, application/ecmascript, application/x-ecmascript, */*", ccCookie, Nothing, Nothing)
            sViewState = ObjM.GetFieldValue(sBaseRes, "javax.faces.ViewState", False, True)
        Catch ex As Exception
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        sPostString = String.Empty
        sPostString &= "finYr=" & sFyr.Trim
        sPostString &= "&qrtr=" & sQtr.Trim
        sPostString &= "&frmType=" & sFrmtype.Trim
        sPostString &= "&download_justReport=Go"
        sPostString += "&justificationForm_SUBMIT=1"
        sPostString += "&javax.faces.ViewState=" & sViewState
        refUrl = reqUrl
        reqUrl = "https://www.tdscpc.gov.in/app/ded/downloadreqspec.xhtml?dt=6&qr=" + sQtr.Trim() + "&fy=" + sFyr.Trim() + "&ft=" + sFrmtype.Trim()
        Try
            sBaseRes = ObjM.GetWebResponseString(reqUrl, refUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
            sViewState = ObjM.GetFieldValue(sBaseRes, "javax.faces.ViewState", False, True)
            sTan = ObjM.GetFieldValue(sBaseRes, "tan", False, False)
        Catch ex As Exception
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try


        sPostString = String.Empty
        sPostString += "authcode="
        sPostString += "&stmtSpecKyc=1"
        sPostString += "&frmType=" & sFrmtype.Trim
        sPostString += "&bforeLogin=3"
        sPostString += "&finYr=" & sFyr.Trim
        sPostString += "&qrtr=" & sQtr.Trim
        sPostString += "&tan=" & sTan.Trim()
        sPostString += "&token=" & sRcptNo.Trim
        sPostString += "&isChlnNil=true"
        sPostString += "&dedCount=3"
        sPostString += "&cinbinValue=false"
        sPostString += "&bkEntryValue=false"
        sPostString += "&bkEntryFlgChk=false"
        sPostString += "&bsr=" & sBsrCode.Trim()
        sPostString += "&dtoftaxdep=" & sCdate.Trim
        sPostString += "&csn=" & sCNo.Trim
        sPostString += "&chlnamt=" & sCAmt.Trim
        sPostString += "&panAmtValue=false"
        sPostString += "&pan1=" & sP1.Trim
        sPostString += "&pan2=" & sP2.Trim
        sPostString += "&pan3=" & sP3.Trim
        sPostString += "&amt1=" & sA1.Trim
        sPostString += "&amt2=" & sA2.Trim
        sPostString += "&amt3=" & sA3.Trim
        sPostString += "&clickKYC=Proceed"
        sPostString += "&dedkyc_SUBMIT=1"
        sPostString += "&javax.faces.ViewState=" & sViewState

        refUrl = reqUrl
        reqUrl = "https://www.tdscpc.gov.in/app/ded/kyc3form.xhtml"
        Try
            sBaseRes = ObjM.GetWebResponseString(reqUrl, refUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
        Catch ex As Exception
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try
        If sBaseRes.Contains("stmtSpecKyc") Then
            sBaseRes = ObjM.GetDivInnTEXT(sBaseRes, "err_Summary")
            ShowOutput("<center><b><span class=""clsRed"">" + sBaseRes + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End If
        sViewState = ObjM.GetFieldValue(sBaseRes, "javax.faces.ViewState", False, True)
        sAuth = ObjM.GetFieldValue(sBaseRes, "authcode", False, False)

        sPostString = String.Empty
        sPostString += "authcode=" & sAuth.Trim()
        sPostString += "&redirect=Proceed with Transaction"
        sPostString += "&dedkyc_SUBMIT=1"
        sPostString += "&javax.faces.ViewState=" & sViewState

        refUrl = reqUrl
        reqUrl = "https://www.tdscpc.gov.in/app/CreateDwnldReqServlet?fy=" + sFyr.Trim() + "&qr=" + sQtr.Trim() + "&ft=" + sFrmtype.Trim() + "&dt=6"
        Try
            sBaseRes = ObjM.GetWebResponseString(reqUrl, refUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
            If sBaseRes.Contains("Download Request Confirmation") Then
                sBaseRes = ObjM.getDIVFvalue(sBaseRes, "myProfile")
                ShowOutput(sBaseRes)
                spnInfo.InnerText = ""

            Else
                ShowOutput(sBaseRes)
                spnInfo.InnerText = ""
                Exit Sub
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
