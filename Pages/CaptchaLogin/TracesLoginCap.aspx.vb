Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports MDATDS.TRACESTDS
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class MDATracesLogin
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Private ObjM As New MDATDS.TRACESTDS
    Private ccCookie As New CookieContainer
    Private sPostString As String = String.Empty
    Private Enum MySecurityProtocolType As Integer
        Ssl3 = &H30
        Tls = &HC0
        Tls11 = &H300
        Tls12 = &HC00
    End Enum

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not IsPostBack Then
            If Not Request.Params("U") Is Nothing Then
                If Request.Params("U").Trim() <> "" Then
                    hdnU.Value = Request.Params("U").Trim().ToUpper
                End If
            End If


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

            If hdnU.Value <> "" And hdnP.Value <> "" And hdnPview.Value <> "" And hdnT.Value <> "" Then
                If hdnPview.Value = "ProUp" Then
                    Dim sPan As String = Nothing
                    Dim sDOB As String = Nothing
                    Dim sDesig As String = Nothing
                    Dim sNewPwd As String = Nothing
                    Dim sMob As String = Nothing
                    Dim sEmail As String = Nothing
                    If Not Request.Params("PAN") Is Nothing Then
                        If Request.Params("PAN").Trim() <> "" Then
                            sPan = Request.Params("PAN").Trim().ToUpper()
                        End If
                    End If
                    If Not Request.Params("DOB") Is Nothing Then
                        If Request.Params("DOB").Trim() <> "" Then
                            sDOB = Request.Params("DOB").Trim()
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
                            sMob = Request.Params("Mob").Trim()
                        End If
                    End If
                    If Not Request.Params("Email") Is Nothing Then
                        If Request.Params("Email").Trim() <> "" Then
                            sEmail = Request.Params("Email").Trim()
                        End If
                    End If

                    If sPan Is Nothing Or sDOB Is Nothing Or sDesig Is Nothing Or sNewPwd Is Nothing Or sMob Is Nothing Or sEmail Is Nothing Then
                        ShowOutput("<center><b><span class=""clsRed"">INVALID USE OF URL....</span></b></center>")
                        Exit Sub
                    End If

                    If sPan.Length <> 10 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid PAN Of Authorised Person</span></b></center>")
                        Exit Sub
                    End If
                    If sDOB.Length <> 11 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid DOB Of Authorised Person</span></b></center>")
                        Exit Sub
                    End If
                    If sMob.Length <> 10 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid Mobile Number</span></b></center>")
                        Exit Sub
                    End If
                    Session("Pan") = sPan
                    Session("DOB") = sDOB
                    Session("Desig") = sDesig
                    Session("NewPwd") = sNewPwd
                    Session("Mob") = sMob
                    Session("Email") = sEmail

                ElseIf hdnPview.Value = "Conso" Or hdnPview.Value = "Just" Or hdnPview.Value = "Req16A" Or hdnPview.Value = "Req16" Then

                    Dim sFy As String = Nothing
                    Dim sQ As String = Nothing
                    Dim sType As String = Nothing
                    Dim sRn As String = Nothing
                    Dim sBsr As String = Nothing
                    Dim sCN As String = Nothing
                    Dim sCD As String = Nothing
                    Dim sCamt As String = Nothing
                    Dim sp123 As String = Nothing
                    Dim sa123 As String = Nothing

                    Dim sp1 As String = Nothing
                    Dim sp2 As String = Nothing
                    Dim sp3 As String = Nothing
                    Dim sa1 As String = Nothing
                    Dim sa2 As String = Nothing
                    Dim sa3 As String = Nothing

                    If Not Request.Params("FY") Is Nothing Then
                        If Request.Params("FY").Trim() <> "" Then
                            sFy = Request.Params("FY").Trim()
                        End If
                    End If
                    If Not Request.Params("Q") Is Nothing Then
                        If Request.Params("Q").Trim() <> "" Then
                            sQ = Request.Params("Q").Trim()
                        End If
                    End If
                    If Not Request.Params("FT") Is Nothing Then
                        If Request.Params("FT").Trim() <> "" Then
                            sType = Request.Params("FT").Trim()
                        End If
                    End If
                    If Not Request.Params("RN") Is Nothing Then
                        If Request.Params("RN").Trim() <> "" Then
                            sRn = Request.Params("RN").Trim()
                        End If
                    End If
                    If Not Request.Params("BC") Is Nothing Then
                        If Request.Params("BC").Trim() <> "" Then
                            sBsr = Request.Params("BC").Trim()
                        End If
                    End If

                    If Not Request.Params("CN") Is Nothing Then
                        If Request.Params("CN").Trim() <> "" Then
                            sCN = Request.Params("CN").Trim().ToUpper
                        End If
                    End If
                    If Not Request.Params("CD") Is Nothing Then
                        If Request.Params("CD").Trim() <> "" Then
                            sCD = Request.Params("CD").Trim()
                        End If
                    End If

                    If Not Request.Params("CA") Is Nothing Then
                        If Request.Params("CA").Trim() <> "" Then
                            sCamt = Request.Params("CA").Trim()
                        End If
                    End If
                    If Not Request.Params("P123") Is Nothing Then
                        If Request.Params("P123").Trim() <> "" Then
                            sp123 = Request.Params("P123").Trim().ToUpper
                        End If
                    End If

                    If Not Request.Params("A123") Is Nothing Then
                        If Request.Params("A123").Trim() <> "" Then
                            sa123 = Request.Params("A123").Trim()
                        End If
                    End If

                    If sFy Is Nothing Or sQ Is Nothing Or sType Is Nothing Or sRn Is Nothing Or sBsr Is Nothing Or sCN Is Nothing Or sCD Is Nothing Or sCamt Is Nothing Or sp123 Is Nothing Or sa123 Is Nothing Then
                        ShowOutput("<center><b><span class=""clsRed"">INVALID USE OF URL....</span></b></center>")
                        Exit Sub
                    End If
                    Dim arySeparator() As Char = {"$"}

                    Dim aryPans As Array
                    Dim aryAmts As Array

                    ' Two more "$" give the missing PANs and amounts as empty, when fewer than three are listed.
                    aryPans = (sp123 & "$$").Split(arySeparator)
                    aryAmts = (sa123 & "$$").Split(arySeparator)

                    sp1 = Trim(aryPans.GetValue(0))
                    sp2 = Trim(aryPans.GetValue(1))
                    sp3 = Trim(aryPans.GetValue(2))
                    sa1 = Trim(aryAmts.GetValue(0))
                    sa2 = Trim(aryAmts.GetValue(1))
                    sa3 = Trim(aryAmts.GetValue(2))
                    If sRn.Length <> 15 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid Provisional Receipt Number(Token No.)</span></b></center>")
                        Exit Sub
                    End If
                    If sBsr.Length <> 7 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid BSR Code...<br/>Please check the BSR code of the bank branch through which remittance is made</span></b></center>")
                        Exit Sub
                    End If
                    If sCD.Length <> 11 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid Date of Deposit</span></b></center>")
                        Exit Sub
                    End If
                    If sp1.Length <> 10 Then
                        ShowOutput("<center><b><span class=""clsRed"">Invalid PAN Number</span></b></center>")
                        Exit Sub
                    End If
                    Session("Fyr") = sFy
                    Session("Qtr") = sQ
                    Session("Frmtype") = sType
                    Session("RcptNo") = sRn
                    Session("BsrCode") = sBsr
                    Session("CNo") = sCN
                    Session("Cdate") = sCD
                    Session("CAmt") = sCamt
                    Session("P1") = sp1
                    Session("P2") = sp2
                    Session("P3") = sp3
                    Session("A1") = sa1
                    Session("A2") = sa2
                    Session("A3") = sa3
                ElseIf hdnPview.Value.Contains("SpDown") And hdnPview.Value <> "" Then
                    Dim arySeparator() As Char = {"$"}

                    Dim aryParts As Array
                    Dim sFyr As String
                    Dim sQtr As String
                    Dim sFormType As String
                    Dim sDownType As String
                    aryParts = (hdnPview.Value & "$$$$").Split(arySeparator)
                    sFyr = Trim(aryParts.GetValue(1))
                    sQtr = Trim(aryParts.GetValue(2))
                    sFormType = Trim(aryParts.GetValue(3))
                    sDownType = Trim(aryParts.GetValue(4))
                    If sFyr = "" Or sQtr = "" Or sFormType = "" Or sDownType = "" Then
                        ShowOutput("<center><b><span class=""clsRed"">INVALID USE OF URL....</span></b></center>")
                        Exit Sub
                    End If

                    Session("SpSess") = hdnPview.Value.Trim
                    hdnPview.Value = "SpDown"
                ElseIf hdnPview.Value.Contains("PList") And hdnPview.Value <> "" Then
                    Dim arySeparator() As Char = {"$"}

                    Dim aryParts() As String
                    aryParts = (hdnPview.Value & "$").Split(arySeparator)
                    Session("PlistPath") = aryParts(1).Trim
                    hdnPview.Value = "Plist"
                ElseIf hdnPview.Value.Contains("UnConCh") And hdnPview.Value <> "" Then
                    Dim arySeparator() As Char = {"$"}

                    Dim aryParts() As String
                    aryParts = (hdnPview.Value & "$").Split(arySeparator)
                    Session("ppath") = aryParts(1).Trim
                    hdnPview.Value = "UnConCh"
                End If

            Else
                ShowOutput("<center><b><span class=""clsRed"">Missing Login Information....</span></b></center>")
                Exit Sub
            End If
            Me.spnInfo.InnerHtml = "Processing Please Wait..............."
            Me.Panel1.Visible = False
            Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "Init();", True)
        End If
    End Sub

    Protected Sub btnLoad_Click(sender As Object, e As EventArgs)
        Dim sErr As String = ""
        Dim sRes As String = ""
        Dim sPath As String
        sPath = Server.MapPath("~/CapchaIM/")
        ServicePointManager.SecurityProtocol = CType(MySecurityProtocolType.Tls Or MySecurityProtocolType.Tls11 Or MySecurityProtocolType.Tls12, SecurityProtocolType)
        Dim sNet As String = ObjM.ChkInternet
        If sNet <> "OK" Then
            spnInfo.InnerText = sNet
            Panel1.Visible = False
            Exit Sub
        End If
        '*****Code to send login response url to Traces Login*****
        Try
            If hdn1.Value = "" Then
                sErr = ObjM.setCapcha(ccCookie, "", sPath)
                If sErr <> "OK" Then
                    ShowOutput("<center><b><span class=""clsRed"">" & sErr & "</span></b></center>")
                    spnInfo.InnerText = ""
                    Exit Sub
                Else
                    spnInfo.InnerText = ""
                    Panel1.Visible = True
                    Session("Cc") = ccCookie
                    Exit Sub
                End If
            ElseIf hdn1.Value = "2" Then
                Dim sUrl As String = hdnUrl.Value
                Dim CcCook As CookieContainer = CType(Session("Cc"), CookieContainer)
                Session("Cc") = Nothing
                Session("Cc") = CcCook
                sErr = ObjM.setCapcha(CcCook, sUrl, sPath)
                If sErr <> "OK" Then
                    ShowOutput("<center><b><span class=""clsRed"">" & sErr & "</span></b></center>")
                    spnInfo.InnerText = ""
                    Exit Sub
                Else
                    Response.Flush()
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "<br/>" & ex.Message & "</span></b></center>")
            spnInfo.InnerText = ""
            Panel1.Visible = False
            Exit Sub
        End Try
        If Not Session("Cc") Is Nothing Then
            Dim CcCook As CookieContainer = CType(Session("Cc"), CookieContainer)
            Session.Remove("Cc")
            Try
                sRes = ObjM.TracesLogin(hdnU.Value.Trim(), hdnP.Value.Trim(), hdnT.Value.Trim(), hdn1.Value.Trim(), CcCook)
                If sRes.Contains("Error:") Then
                    Dim sErrStr As String = sRes.Replace("Error:", "")
                    ShowOutput("<center><b><span class=""clsRed"">" & sErrStr & "</span></b></center>")
                    spnInfo.InnerText = ""
                    Exit Sub
                Else
                    Session("Cc") = CcCook
                End If


            Catch ex As Exception
                ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b></center>")
                spnInfo.InnerText = ""
                Exit Sub
            End Try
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
            ElseIf hdnPview.Value = "UnConCh" Then
                Response.Redirect("UnconsumedCAmt.aspx")
            End If
        Else
            ShowOutput("<center><b><span class=""clsRed"">Session Expired! Please login again. </span></b></center>")
            spnInfo.InnerText = ""
        End If


    End Sub

    Private Shared Function ValidateServerCertificate( _
    ByVal sender As Object, ByVal certificate As X509Certificate, _
    ByVal chain As X509Chain, _
    ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) _
    As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    Private Shared RemoteCertValCallBack As System.Net.Security.RemoteCertificateValidationCallback

    Private Sub ShowOutput(ByVal sOutput As String)
        dvResult.InnerHtml = sOutput

    End Sub
End Class
