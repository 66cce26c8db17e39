Imports MDATDS.TRACESTDS
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.IO

Partial Class Req27D
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page fields last for a single request. ccCookie is replaced by the container from session in
    ''' btnLoad_Click.
    ''' </summary>
    Private ObjM As New MDATDS.TRACESTDS
    Dim ccCookie As New CookieContainer()
    Dim sPostString As String = String.Empty

    ''' <summary>
    ''' On first load, the Init() startup script is registered only when the portal cookie container
    ''' is in session. Without it, only the expiry notice is shown.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not IsPostBack Then


            If Not Session("Cc") Is Nothing Then
                spnInfo.InnerHtml = "Processing Please Wait..............."
                Page.ClientScript.RegisterStartupScript(Page.GetType, "jsstring", "Init();", True)
            Else
                spnInfo.InnerHtml = "Session Expired! Please login again...... "
            End If
        End If
    End Sub
    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sResult As String = Nothing
        Dim sURL As String = Nothing
        Dim sReferrer As String = Nothing
        Dim sViewState As String = Nothing
        Dim sAuthCode As String = Nothing
        Dim TanVal As String = Nothing
        ' The connectivity check runs before anything is read from session. Any result other than
        ' "OK" is shown as text, and the portal cookies and challan values stay in session.
        Dim sChkInternet As String = ObjM.ChkInternet()
        Dim objresp As HttpWebResponse = Nothing

        If sChkInternet <> "OK" Then
            spnInfo.InnerText = sChkInternet
            Exit Sub
        End If
        ' The portal cookies are removed right after being read, so this container serves only
        ' this one run of requests.
        ccCookie = Session("Cc")
        Session.Remove("Cc")
        Dim SFyr As String = Nothing
        Dim SQtr As String = Nothing
        Dim SFrmtype As String = Nothing
        Dim SRcptNo As String = Nothing
        Dim SBsrCode As String = Nothing
        Dim SCNo As String = Nothing
        Dim SCdate As String = Nothing
        Dim SCAmt As String = Nothing
        Dim SPAN1 As String = Nothing
        Dim SPAN2 As String = Nothing
        Dim SPAN3 As String = Nothing
        Dim SAmt1 As String = Nothing
        Dim SAmt2 As String = Nothing
        Dim SAmt3 As String = Nothing
        ' All fourteen values must be present. If even one is missing, none are read or removed,
        ' and the page stops with the expiry message.
        If Not Session("Fyr") Is Nothing AndAlso Not Session("Qtr") Is Nothing AndAlso _
                Not Session("Frmtype") Is Nothing AndAlso Not Session("RcptNo") Is Nothing AndAlso _
                Not Session("BsrCode") Is Nothing AndAlso Not Session("CNo") Is Nothing AndAlso _
                Not Session("Cdate") Is Nothing AndAlso Not Session("CAmt") Is Nothing AndAlso _
                Not Session("P1") Is Nothing AndAlso Not Session("P2") Is Nothing AndAlso _
                Not Session("P3") Is Nothing AndAlso Not Session("A1") Is Nothing AndAlso _
                Not Session("A2") Is Nothing AndAlso Not Session("A3") Is Nothing Then

            SFyr = Session("Fyr").ToString()
            SQtr = Session("Qtr").ToString()
            SFrmtype = Session("Frmtype").ToString()
            SRcptNo = Session("RcptNo").ToString()
            SBsrCode = Session("BsrCode").ToString()
            SCNo = Session("CNo").ToString()
            SCdate = Session("Cdate").ToString()
            SCAmt = Session("CAmt").ToString()
            SPAN1 = Session("P1").ToString()
            SPAN2 = Session("P2").ToString()
            SPAN3 = Session("P3").ToString()
            SAmt1 = Session("A1").ToString()
            SAmt2 = Session("A2").ToString()
            SAmt3 = Session("A3").ToString()

            ' Each value is removed once copied, so a later request cannot post the same challan
            ' and deductee details again.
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
            ShowOutput("<center><b><span class=""clsRed"">Session Expired! Please login again.... </span></b><br /><br />" & _
                           "<input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End If


        sURL = "https://www.tdscpc.gov.in/app/ded/download27d.xhtml"
        sReferrer = "https://www.tdscpc.gov.in/app"

        Try
            ' This GET only fetches the starting form, to obtain its view state and renderPage1
            ' value for the bulk search post.
            sResult = ObjM.GetWebResponseString(sURL, sReferrer, "GET", "image/gif, image/jpeg, image/pjpeg, " & _
            "image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, " & _
            "application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application," & _
            "text/html,application/xhtml+xml,application/xml,text/css,application/javascript, " & _
            "application/ecmascript, application/x-ecmascript, */*", ccCookie, Nothing, Nothing)

            ' Every post in this chain sends the javax.faces.ViewState taken from the page just
            ' received. sViewState must therefore be re-read from each response before the next body is
            ' built.
            sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", False, True)

        Catch
            ' Any exception in a step shows ObjM.reqUrl and ends the run, and no later step is
            ' attempted. The same pattern repeats in each step below.
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br />" & _
                           "<input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        ' sPostString is a page field, so it is cleared before each form body is built.
        sPostString = String.Empty

        sPostString = sPostString & "dwnldFormBulkType=19"
        sPostString = sPostString & "&renderPage1=" & ObjM.GetFieldValue(sResult, "renderPage1", False, False)
        sPostString = sPostString & "&bulkfinYr=" & SFyr.Trim()
        sPostString = sPostString & "&bulkquarter=" & SQtr.Trim()
        sPostString = sPostString & "&bulkformType=" & SFrmtype.Trim()
        sPostString = sPostString & "&bulkGo=Go"
        sPostString = sPostString & "&bulkSearch_SUBMIT=1"
        sPostString = sPostString & "&javax.faces.ViewState=" & sViewState


        ' Each step moves the first address of the previous call into the second argument and sets
        ' a new first address. The calls must stay in this order because each one posts the view
        ' state of the page before it.
        sReferrer = sURL
        sURL = "https://www.tdscpc.gov.in/app/ded/download27d.xhtml"
        Try
            objresp = ObjM.GetWebResponse(sURL, sReferrer, "POST", "image/gif, image/jpeg, image/pjpeg, " & _
            "image/pjpeg, application/x-shockwave-flash, " & _
            "application/xaml+xml, application/x-ms-xbap, application/x-ms-application," & _
            "text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, _
            "application/x-www-form-urlencoded", sPostString)

            sResult = New StreamReader(objresp.GetResponseStream()).ReadToEnd()
            objresp.Close()
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br />" & _
                           "<input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        ' "deducteeDetails" in the reply means the bulk search form was accepted. Otherwise the
        ' reply is shown unchanged in the Else branch below.
        If sResult.Contains("deducteeDetails") Then
            sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", False, True)

            sPostString = String.Empty
            sPostString = sPostString & "hiddenName=" & ObjM.GetFieldValue(sResult, "hiddenName", False, False)
            sPostString = sPostString & "&hiddenFName=" & ObjM.GetFieldValue(sResult, "hiddenFName", False, False)
            sPostString = sPostString & "&hiddenMName=" & ObjM.GetFieldValue(sResult, "hiddenMName", False, False)
            sPostString = sPostString & "&hiddenLName=" & ObjM.GetFieldValue(sResult, "hiddenLName", False, False)
            sPostString = sPostString & "&hiddenDesig=" & ObjM.GetFieldValue(sResult, "hiddenDesig", False, False)
            sPostString = sPostString & "&hiddenPlace=" & ObjM.GetFieldValue(sResult, "hiddenPlace", False, False)
            sPostString = sPostString & "&hiddenFather=" & ObjM.GetFieldValue(sResult, "hiddenFather", False, False)

            sPostString = sPostString & "&finYr=" & SFyr.Trim()
            sPostString = sPostString & "&Qtr=" & SQtr.Trim()
            sPostString = sPostString & "&dwnldFormType=19"
            sPostString = sPostString & "&displayForm=" & ObjM.GetFieldValue(sResult, "displayForm", False, False)
            sPostString = sPostString & "&j_id2143335333_643da170=Submit"
            sPostString = sPostString & "&deducteeDetails_SUBMIT=1"
            sPostString = sPostString & "&javax.faces.ViewState=" & sViewState

            sReferrer = sURL
            sURL = "https://www.tdscpc.gov.in/app/ded/form27ddetls.xhtml"
            Try
                objresp = ObjM.GetWebResponse(sURL, sReferrer, "POST", "image/gif, image/jpeg, image/pjpeg, " & _
                    "image/pjpeg, application/x-shockwave-flash, " & _
                    "application/xaml+xml, application/x-ms-xbap, application/x-ms-application," & _
                    "text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, _
                    "application/x-www-form-urlencoded", sPostString)

                sResult = New StreamReader(objresp.GetResponseStream()).ReadToEnd()
                objresp.Close()
            Catch
                ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br />" & _
                               "<input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                spnInfo.InnerText = ""
                Exit Sub
            End Try

            ' The kycformdsc page is answered only when the portal returns it. Either way, sResult
            ' afterwards holds the page that the KYC post reads its view state, tan and dedCount
            ' from.
            If sResult.Contains("id=""kycformdsc""") Then
                sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", False, True)

                sPostString = String.Empty

                sPostString = sPostString & "signedData=" & ObjM.GetFieldValue(sResult, "signedData", False, False)
                sPostString = sPostString & "&ft=" & SFrmtype.Trim()
                sPostString = sPostString & "&fy=" & SFyr.Trim()
                sPostString = sPostString & "&qr=" & SQtr.Trim()
                sPostString = sPostString & "&kycentryfrm=" & ObjM.GetFieldValue(sResult, "kycentryfrm", False, False)
                sPostString = sPostString & "&isstmtvalid=" & ObjM.GetFieldValue(sResult, "isstmtvalid", False, False)
                sPostString = sPostString & "&search2=on"
                sPostString = sPostString & "&kycFinYear=&kycFormType=&kycQrtr="
                sPostString = sPostString & "&kycformdsc_SUBMIT=1&kycformdsc%3A_idcl=nxtSrcn"
                sPostString = sPostString & "&javax.faces.ViewState=" & sViewState

                sReferrer = sURL
                sURL = "https://www.tdscpc.gov.in/app/ded/kyc3formdsc.xhtml"

                Try
                    objresp = ObjM.GetWebResponse(sURL, sReferrer, "POST", "image/gif, image/jpeg, image/pjpeg, " & _
                        "image/pjpeg, application/x-shockwave-flash, " & _
                        "application/xaml+xml, application/x-ms-xbap, application/x-ms-application," & _
                        "text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, _
                        "application/x-www-form-urlencoded", sPostString)

                    sResult = New StreamReader(objresp.GetResponseStream()).ReadToEnd()
                    objresp.Close()
                Catch
                    ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br />" & _
                                   "<input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                    spnInfo.InnerText = ""
                    Exit Sub
                End Try
            End If

            sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", False, True)
            ' The TAN is read from the portal page, not from session, so it always matches the
            ' signed-in deductor.
            TanVal = ObjM.GetFieldValue(sResult, "tan", False, False)

            sPostString = String.Empty

            ' authcode is sent empty here. The real value is issued on the next page and read
            ' before the final post.
            sPostString = sPostString & "authcode="
            sPostString = sPostString & "&stmtSpecKyc=1"
            sPostString = sPostString & "&frmType0=" & SFrmtype.Trim()
            sPostString = sPostString & "&bforeLogin=3"
            sPostString = sPostString & "&finYr0=" & SFyr.Trim()
            sPostString = sPostString & "&qrtr0=" & SQtr.Trim()
            sPostString = sPostString & "&tan=" & TanVal.Trim()
            ' The token field carries the receipt number stored in session as RcptNo.
            sPostString = sPostString & "&token=" & SRcptNo.Trim()
            sPostString = sPostString & "&isChlnNil=true"
            ' dedCount is echoed from the portal page rather than computed here.
            sPostString = sPostString & "&dedCount=" & ObjM.GetFieldValue(sResult, "dedCount", False, False)
            sPostString = sPostString & "&cinbinValue=false"
            sPostString = sPostString & "&bkEntryValue=false"
            sPostString = sPostString & "&bkEntryFlgChk=false"
            sPostString = sPostString & "&bsr=" & SBsrCode.Trim()
            sPostString = sPostString & "&dtoftaxdep=" & SCdate.Trim()
            sPostString = sPostString & "&csn=" & SCNo.Trim()
            sPostString = sPostString & "&chlnamt=" & SCAmt.Trim()
            sPostString = sPostString & "&panAmtValue=false"
            sPostString = sPostString & "&pan1=" & SPAN1.Trim()
            sPostString = sPostString & "&pan2=" & SPAN2.Trim()
            sPostString = sPostString & "&pan3=" & SPAN3.Trim()
            sPostString = sPostString & "&amt1=" & SAmt1.Trim()
            sPostString = sPostString & "&amt2=" & SAmt2.Trim()
            sPostString = sPostString & "&amt3=" & SAmt3.Trim()
            sPostString = sPostString & "&clickKYC=Proceed"
            sPostString = sPostString & "&dedkyc_SUBMIT=1"
            sPostString = sPostString & "&javax.faces.ViewState=" & sViewState

            sReferrer = sURL
            sURL = "https://www.tdscpc.gov.in/app/ded/kyc3form.xhtml"

            Try
                sResult = ObjM.GetWebResponseString(sURL, sReferrer, "POST", "image/gif, image/jpeg, image/pjpeg, " & _
                   "image/pjpeg, application/x-shockwave-flash, " & _
                   "application/xaml+xml, application/x-ms-xbap, application/x-ms-application," & _
                   "text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, _
                   "application/x-www-form-urlencoded", sPostString)
            Catch
                ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br />" & _
                               "<input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                spnInfo.InnerText = ""
                Exit Sub
            End Try
            ' If the reply still contains stmtSpecKyc, the portal has shown the KYC form again.
            ' Its err_Summary text is displayed and the run stops before the confirmation post.
            If sResult.Contains("stmtSpecKyc") Then
                sResult = ObjM.GetDivInnTEXT(sResult, "err_Summary")
                ShowOutput("<center><b><span class=""clsRed"">" & sResult & "</span></b><br /><br /><center>" & _
                                   "<input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                spnInfo.InnerText = ""
                Exit Sub
            End If
            sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", False, True)
            ' The authcode issued on the confirmation page is posted back unchanged in the final
            ' request.
            sAuthCode = ObjM.GetFieldValue(sResult, "authcode", False, False)

            sPostString = String.Empty

            sPostString = sPostString & "authcode=" & sAuthCode.Trim()
            sPostString = sPostString & "&redirect=Proceed with Transaction"
            sPostString = sPostString & "&dedkyc_SUBMIT=1"
            sPostString = sPostString & "&javax.faces.ViewState=" & sViewState

            sReferrer = sURL
            sURL = "https://www.tdscpc.gov.in/app/ded/kyc3confirm.xhtml"
            Try
                objresp = ObjM.GetWebResponse(sURL, sReferrer, "POST", "image/gif, image/jpeg, image/pjpeg, " & _
                "image/pjpeg, application/x-shockwave-flash, " & _
                "application/xaml+xml, application/x-ms-xbap, application/x-ms-application," & _
                "text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, _
                "application/x-www-form-urlencoded", sPostString)
                sResult = New StreamReader(objresp.GetResponseStream()).ReadToEnd()
                objresp.Close()

                ' When the confirmation heading is found, only the myProfile section is displayed.
                ' Any other reply is displayed whole so the portal's own message is visible.
                If sResult.Contains("Download Request Confirmation") Then
                    sResult = ObjM.getDIVFvalue(sResult, "myProfile")
                    ShowOutput(sResult)
                    spnInfo.InnerText = ""
                Else
                    ShowOutput(sResult)
                    spnInfo.InnerText = ""
                End If
            Catch
                ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br />" & _
                               "<input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                spnInfo.InnerText = ""
                Exit Sub
            End Try

        Else
            ' Here sResult is the reply to the bulk search post, shown as received.
            ShowOutput(sResult)
            spnInfo.InnerText = ""
        End If


    End Sub

    ''' <summary>
    ''' Output is assigned to InnerHtml, not InnerText, so portal fragments and the error panels
    ''' render as markup.
    ''' </summary>
    Private Sub ShowOutput(ByVal sOutput As String)
        dvResult.InnerHtml = sOutput
    End Sub

End Class
