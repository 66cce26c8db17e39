Imports System
Imports System.IO
Imports System.Web.UI.Page
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Collections.Generic
Imports System.Net

Partial Public Class Req16A
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' A new page instance is created for every request, so this helper and the cookie container
    ''' below never carry state between requests; only Session does.
    ''' </summary>
    Private ObjM As New MDATDS.TRACESTDS
    Private ccCookie As New CookieContainer
    Dim sPostString As String = String.Empty
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' Init() is registered only when the portal cookies are in the session. Without them
            ' the page stops at the expired message and nothing is sent to the portal.
            If Session("Cc") IsNot Nothing Then
                spnInfo.InnerHtml = "Processing Please Wait..............."
                Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "Init();", True)
            Else
                spnInfo.InnerHtml = "Session Expired! Please login again.... "
            End If
        End If
    End Sub
    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Dim strResponse As String = Nothing
        Dim sUrl As String = Nothing, sRefUrl As String = Nothing
        Dim viewstate As String = Nothing, authcode As String = Nothing
        Dim Tan As String = Nothing
        Dim sResult As String = ObjM.ChkInternet()
        Dim webResponse As HttpWebResponse = Nothing
        Dim progstr As String = ObjM.DateEncrpt("Req16A")
        ' A "false" result stops here, before any session value is read or removed and before the
        ' portal is contacted.
        If progstr = "false" Then
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url : https://www.tdscpc.gov.in/app/ded/download16a.xhtml" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
        ElseIf sResult = "OK" Then
            ' The cookie container holds the portal login. It is removed as soon as it is read, so
            ' a second click in the same session no longer has it.
            ccCookie = DirectCast(Session("Cc"), CookieContainer)
            Session.Remove("Cc")
            Dim FYear As String = Nothing
            Dim sQrtly As String = Nothing
            Dim formType As String = Nothing
            Dim RcptNo As String = Nothing
            Dim BsrCode As String = Nothing
            Dim ChlnNo As String = Nothing
            Dim Chlndt As String = Nothing
            Dim ChlnAmt As String = Nothing
            Dim pan1 As String = Nothing
            Dim pan2 As String = Nothing
            Dim pan3 As String = Nothing
            Dim amt1 As String = Nothing
            Dim amt2 As String = Nothing
            Dim amt3 As String = Nothing
            ' All fourteen filing values must be present. If any is missing, none of them are
            ' removed and the page reports an expired session, although "Cc" was already removed
            ' above.
            If (Session("Fyr") IsNot Nothing) AndAlso (Session("Qtr") IsNot Nothing) AndAlso (Session("Frmtype") IsNot Nothing) AndAlso (Session("RcptNo") IsNot Nothing) AndAlso (Session("BsrCode") IsNot Nothing) AndAlso (Session("CNo") IsNot Nothing) AndAlso (Session("Cdate") IsNot Nothing) AndAlso (Session("CAmt") IsNot Nothing) AndAlso (Session("P1") IsNot Nothing) AndAlso (Session("P2") IsNot Nothing) AndAlso (Session("P3") IsNot Nothing) AndAlso (Session("A1") IsNot Nothing) AndAlso (Session("A2") IsNot Nothing) AndAlso (Session("A3") IsNot Nothing) Then
                FYear = Session("Fyr").ToString()
                sQrtly = Session("Qtr").ToString()
                formType = Session("Frmtype").ToString()
                RcptNo = Session("RcptNo").ToString()
                BsrCode = Session("BsrCode").ToString()
                ChlnNo = Session("CNo").ToString()
                Chlndt = Session("Cdate").ToString()
                ChlnAmt = Session("CAmt").ToString()
                pan1 = Session("P1").ToString()
                pan2 = Session("P2").ToString()
                pan3 = Session("P3").ToString()
                amt1 = Session("A1").ToString()
                amt2 = Session("A2").ToString()
                amt3 = Session("A3").ToString()
                ' These values are used once. After this, a repeat click or refresh fails the
                ' check above and shows the expired message.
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
            sRefUrl = "https://www.tdscpc.gov.in/app"
            sUrl = "https://www.tdscpc.gov.in/app/ded/download16a.xhtml"
            Try
                strResponse = ObjM.GetWebResponseString(sUrl, sRefUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, " + "application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, " + "application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml," + "text/css,application/javascript, application/ecmascript, application/x-ecmascript, */*", ccCookie, Nothing, Nothing)
                ' The portal form only accepts a post that carries the ViewState from the page
                ' just fetched. Each step below therefore reads it again from the latest response.
                viewstate = ObjM.GetFieldValue(strResponse, "javax.faces.ViewState", False, True)
            Catch ex As Exception
                ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                spnInfo.InnerText = ""
                Exit Sub
            End Try
            sPostString = String.Empty
            ' The same value 14 is sent as dwnldFormType in the next form, so keep the two in
            ' step.
            sPostString += "dwnldFormBulkType=14"
            sPostString += "&bulkfinYr=" + FYear.Trim()
            sPostString += "&bulkquarter=" + sQrtly.Trim()
            sPostString += "&bulkformType=" + formType.Trim()
            sPostString += "&bulkGo=Go"
            sPostString += "&bulkSearch_SUBMIT=1"
            sPostString += ("&javax.faces.ViewState=" + viewstate)

            ' Each request sends the previous URL as its referrer, so the order of these
            ' assignments matters.
            sRefUrl = sUrl
            sUrl = "https://www.tdscpc.gov.in/app/ded/download16a.xhtml"
            Try
                ' Redirects are not followed automatically. The Location header is read and
                ' fetched by hand with a GET. Any exception in this chain, including a missing
                ' Location, ends in the Catch.
                webResponse = ObjM.GetWebRespStopRedirection(sUrl, sRefUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, " + "application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
                sRefUrl = sUrl
                sUrl = webResponse.Headers!Location
                webResponse.Close()
                webResponse = ObjM.GetWebRespStopRedirection(sUrl, sRefUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, " + "application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, Nothing, Nothing)
                strResponse = (New StreamReader(webResponse.GetResponseStream())).ReadToEnd()
                webResponse.Close()
            Catch ex As Exception
                ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                spnInfo.InnerText = ""
                Exit Sub
            End Try
            ' Only a response containing the deducteeDetails form continues. Any other page from
            ' the portal is shown to the user unchanged.
            If strResponse.Contains("deducteeDetails") Then

                viewstate = ObjM.GetFieldValue(strResponse, "javax.faces.ViewState", False, True)

                sPostString = String.Empty
                ' These hidden fields are copied from the portal's own page rather than taken from
                ' the session, so they always match what the portal sent.
                sPostString += "hiddenName=" + ObjM.GetFieldValue(strResponse, "hiddenName", False, False)
                sPostString += "&hiddenFName=" + ObjM.GetFieldValue(strResponse, "hiddenFName", False, False)
                sPostString += "&hiddenMName=" + ObjM.GetFieldValue(strResponse, "hiddenMName", False, False)
                sPostString += "&hiddenLName=" + ObjM.GetFieldValue(strResponse, "hiddenLName", False, False)
                sPostString += "&hiddenDesig=" + ObjM.GetFieldValue(strResponse, "hiddenDesig", False, False)
                sPostString += "&hiddenPlace=" + ObjM.GetFieldValue(strResponse, "hiddenPlace", False, False)
                sPostString += "&hiddenFather=" + ObjM.GetFieldValue(strResponse, "hiddenFather", False, False)
                sPostString += "&finYr=" + FYear.Trim()
                sPostString += "&Qtr=" + sQrtly.Trim()
                sPostString += "&dwnldFormType=14"
                sPostString += "&displayForm=" + ObjM.GetFieldValue(strResponse, "displayForm", False, False)
                ' This pair is sent literally and is not read from the response like the fields
                ' above.
                sPostString += "&j_id1972728517_7cc7de5f=Submit"
                sPostString += "&deducteeDetails_SUBMIT=1"
                sPostString += "&javax.faces.ViewState=" + viewstate
                sRefUrl = sUrl
                sUrl = "https://www.tdscpc.gov.in/app/ded/form16adetls.xhtml"
                Try
                    ' This post is followed by two redirects in turn, one more than the bulk
                    ' request above.
                    webResponse = ObjM.GetWebRespStopRedirection(sUrl, sRefUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, " + "application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
                    sRefUrl = sUrl
                    sUrl = webResponse.Headers!Location
                    webResponse.Close()
                    webResponse = ObjM.GetWebRespStopRedirection(sUrl, sRefUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, " + "application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, Nothing, Nothing)
                    sRefUrl = sUrl
                    sUrl = webResponse.Headers!Location
                    webResponse.Close()
                    webResponse = ObjM.GetWebRespStopRedirection(sUrl, sRefUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, " + "application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, Nothing, Nothing)
                    strResponse = (New StreamReader(webResponse.GetResponseStream())).ReadToEnd()
                    webResponse.Close()
                Catch ex As Exception
                    ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                    spnInfo.InnerText = ""
                    Exit Sub
                End Try

                viewstate = ObjM.GetFieldValue(strResponse, "javax.faces.ViewState", False, True)
                ' The TAN comes from the portal's page, not from the saved filing details.
                Tan = ObjM.GetFieldValue(strResponse, "tan", False, False)
                sPostString = String.Empty
                ' The authcode is sent empty on this first post. The real one is read from the
                ' reply and sent in the confirmation post below.
                sPostString += "authcode="
                sPostString += "&stmtSpecKyc=1"
                sPostString += "&frmType=" + formType.Trim()
                sPostString += "&bforeLogin=3"
                sPostString += "&finYr=" + FYear.Trim()
                sPostString += "&qrtr=" + sQrtly.Trim()
                sPostString += "&tan=" + Tan.Trim()
                sPostString += "&token=" + RcptNo.Trim()
                ' These flags are fixed constants and are sent unchanged whatever the saved
                ' challan details are.
                sPostString += "&isChlnNil=true"
                sPostString += "&dedCount=" + ObjM.GetFieldValue(strResponse, "dedCount", False, False)
                sPostString += "&cinbinValue=false"
                sPostString += "&bkEntryValue=false"
                sPostString += "&bkEntryFlgChk=false"
                sPostString += "&bsr=" + BsrCode.Trim()
                sPostString += "&dtoftaxdep=" + Chlndt.Trim()
                sPostString += "&csn=" + ChlnNo.Trim()
                sPostString += "&chlnamt=" + ChlnAmt.Trim()
                sPostString += "&panAmtValue=false"
                ' There are always exactly three PAN/amount pairs, one for each of the session
                ' keys P1–P3 and A1–A3.
                sPostString += "&pan1=" + pan1.Trim()
                sPostString += "&pan2=" + pan2.Trim()
                sPostString += "&pan3=" + pan3.Trim()
                sPostString += "&amt1=" + amt1.Trim()
                sPostString += "&amt2=" + amt2.Trim()
                sPostString += "&amt3=" + amt3.Trim()
                sPostString += "&clickKYC=Proceed"
                sPostString += "&dedkyc_SUBMIT=1"
                sPostString += "&javax.faces.ViewState=" + viewstate
                sRefUrl = sUrl
                sUrl = "https://www.tdscpc.gov.in/app/ded/kyc3form.xhtml"
                Try
                    strResponse = ObjM.GetWebResponseString(sUrl, sRefUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, " + "application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
                Catch ex As Exception
                    ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                    spnInfo.InnerText = ""
                    Exit Sub
                End Try

                ' If the reply still holds the stmtSpecKyc field, the identity check is treated as
                ' rejected. Only the text of err_Summary is shown, and no confirmation is posted.
                If strResponse.Contains("stmtSpecKyc") = True Then
                    strResponse = ObjM.GetDivInnTEXT(strResponse, "err_Summary")
                    ShowOutput("<center><b><span class=""clsRed"">" + strResponse + "</span></b><br /><br /><center><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                    spnInfo.InnerText = ""
                    Exit Sub
                Else
                    viewstate = ObjM.GetFieldValue(strResponse, "javax.faces.ViewState", False, True)
                    authcode = ObjM.GetFieldValue(strResponse, "authcode", False, False)

                    sPostString = String.Empty
                    ' This sends the authcode issued by the previous reply, not the empty value
                    ' used in the first post.
                    sPostString += "authcode=" + authcode.Trim()
                    sPostString += "&redirect=Proceed with Transaction"
                    sPostString += "&dedkyc_SUBMIT=1"
                    sPostString += "&javax.faces.ViewState=" + viewstate
                    sRefUrl = sUrl
                    sUrl = "https://www.tdscpc.gov.in/app/ded/kyc3confirm.xhtml"
                    Try
                        webResponse = ObjM.GetWebRespStopRedirection(sUrl, sRefUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, " + "application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)

                        sRefUrl = sUrl
                        sUrl = webResponse.Headers!Location
                        webResponse.Close()
                        webResponse = ObjM.GetWebRespStopRedirection(sUrl, sRefUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, " + "application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, Nothing, Nothing)

                        strResponse = (New StreamReader(webResponse.GetResponseStream())).ReadToEnd()
                        webResponse.Close()
                        ' On success only the myProfile block is shown. Any other reply is
                        ' rendered in full.
                        If strResponse.Contains("Download Request Confirmation") = True Then
                            strResponse = ObjM.getDIVFvalue(strResponse, "myProfile")
                            ShowOutput(strResponse)
                            spnInfo.InnerText = ""
                        Else
                            ShowOutput(strResponse)
                            spnInfo.InnerText = ""
                        End If
                    Catch ex As Exception
                        ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                        spnInfo.InnerText = ""
                        Exit Sub
                    End Try
                End If
            Else
                ShowOutput(strResponse)
                spnInfo.InnerText = ""
            End If
        Else
            ' When the connectivity check returns anything other than "OK", that text is shown
            ' as-is and the session values are left in place.
            spnInfo.InnerText = sResult
        End If
    End Sub
    ''' <summary>
    ''' The output is set as InnerHtml, so portal replies and error strings are rendered as markup,
    ''' not escaped text.
    ''' </summary>
    Private Sub ShowOutput(ByVal sOutput As String)
        dvResult.InnerHtml = sOutput
    End Sub
End Class
