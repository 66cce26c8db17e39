Imports MDATDS
Imports System.IO
Imports System.Net
Imports System.Web
Imports System.Web.Configuration

Partial Public Class DownAll
    Inherits System.Web.UI.Page
    Private ObjM As New TRACESTDS()
    Private ccCookie As New System.Net.CookieContainer
    Private sPostString As String = String.Empty

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not IsPostBack Then
            If Session("Cc") IsNot Nothing Then
                'Check Date For Error
                Dim sError As String = ObjM.DateEncrpt("Down")
                If sError = "false" Then
                    ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url : https://www.tdscpc.gov.in</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
                    spnInfo.InnerText = ""
                    Exit Sub
                End If

                If Request.Params("action") = "view" Then
                    ViewAllDown()
                Else
                    Dim sDtype As String = ""
                    If Not Request.Params("Dtype") Is Nothing AndAlso Request.Params("Dtype").Trim() <> "" Then
                        sDtype = Request.Params("Dtype").Trim()
                        If sDtype.Trim() = "SpDown" Then
                            If Session("SpSess") IsNot Nothing Then
                                Dim sSpSession As String = Session("SpSess").ToString.Trim()
                                Session.Remove("SpSess")
                                spnInfo.InnerHtml = "Processing Please Wait..............."
                                Page.ClientScript.RegisterStartupScript(Me.Page.GetType(), "jsstring", "FastLoad('" + HttpUtility.JavaScriptStringEncode(sSpSession.Trim()) + "');", True)
                            Else
                                spnInfo.InnerHtml = "Session Expired! Please login again.... "
                            End If
                            Exit Sub
                        End If
                    Else
                        sDtype = "ALL"
                    End If
                    spnInfo.InnerHtml = "Processing Please Wait..............."
                    Page.ClientScript.RegisterStartupScript(Me.Page.GetType(), "jsstring", "Init('" + HttpUtility.JavaScriptStringEncode(sDtype.Trim()) + "');", True)
                End If
            Else
                spnInfo.InnerHtml = "Session Expired! Please login again.... "
            End If
        End If
    End Sub

    Public Sub ViewAllDown()
        Dim sBaseRes As String = Nothing
        Dim reqUrl As String = Nothing
        Dim refUrl As String = Nothing
        Dim sError As String = ObjM.ChkInternet()
        If sError <> "OK" Then
            sBaseRes = "{""page"":""E"",""Error"":""You are not Connected to Internet.Please check your Internet Connection to use Online Activities...""}"
            Response.Clear()
            Response.ContentType = "application/json"
            HttpContext.Current.Response.Write(sBaseRes)
            Response.End()
            Exit Sub
        End If

        ccCookie = CType(Session("Cc"), CookieContainer)
        Session.Remove("Cc")

        refUrl = "https://www.tdscpc.gov.in/app"
        reqUrl = "https://www.tdscpc.gov.in/app/ded/filedownload.xhtml"
        Try

            sBaseRes = ObjM.GetWebResponseString(reqUrl, refUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,application/javascript, application/ecmascript, application/x-ecmascript, */*", ccCookie, Nothing, Nothing)

        Catch ex As Exception
            sBaseRes = "{""page"":""E"",""Error"":""Error Occured While Resolving Url""}"
        End Try

        refUrl = reqUrl
        reqUrl = "https://www.tdscpc.gov.in/app/GetReqListServlet?reqtype=0&_search=false&nd=1361623495416&rows=15&page=1&sidx=reqNo&sord=asc"
        Try
            sBaseRes = ObjM.GetWebResponseString(reqUrl, refUrl, "GET", "text/html,application/xhtml+xml,application/xml,text/css,*/*", ccCookie, Nothing, Nothing)
            Session("Cc") = ccCookie
        Catch ex As Exception
            Session("Cc") = ccCookie
            sBaseRes = "{""page"":""E"",""Error"":""Error Occured While Resolving Url""}"
        End Try
        Response.Clear()
        Response.ContentType = "application/json"

        HttpContext.Current.Response.Write(sBaseRes.Trim())
        Response.End()
    End Sub

    Public Sub DownLoadReqFile(ByVal ReqNo As String)
        Dim reqUrl As String = Nothing
        Dim refUrl As String = Nothing
        Dim sFileName As String = Nothing
        Dim HttpWResp As HttpWebResponse = Nothing
        Dim sError As String = ObjM.ChkInternet()
        If sError <> "OK" Then
            spnInfo.InnerText = sError
            Exit Sub
        End If
        ccCookie = CType(Session("Cc"), CookieContainer)

        refUrl = "https://www.tdscpc.gov.in/app/ded/filedownload.xhtml"
        reqUrl = "https://www.tdscpc.gov.in/app/DownloadServlet?reqNo=" + Uri.EscapeDataString(ReqNo.Trim())

        Try
            HttpWResp = ObjM.GetWebResponse(reqUrl, refUrl, "GET", "text/html,application/xhtml+xml,application/xml,text/css,*/*", ccCookie, Nothing, Nothing)
            sFileName = HttpWResp.ResponseUri.Segments(6)
            Dim filedata As Byte() = Nothing
            Dim length As Integer = Convert.ToInt32(HttpWResp.ContentLength)
            Using reader As New BinaryReader(HttpWResp.GetResponseStream())
                If length >= 0 Then
                    filedata = reader.ReadBytes(length)
                Else
                    ' Without a length (a chunked reply, -1) the whole stream is read.
                    Dim ms As New MemoryStream()
                    reader.BaseStream.CopyTo(ms)
                    filedata = ms.ToArray()
                End If
            End Using

            Response.ContentType = "application/zip"
            Response.AddHeader("Content-Disposition", "attachment;filename=" + sFileName)
            Response.AddHeader("Content-Length", filedata.Length.ToString())
            Response.AddHeader("Connection", "Keep-Alive")
            Response.BinaryWrite(filedata)
            Response.Flush()
            Response.End()
        Catch ex As Exception
            If HttpWResp IsNot Nothing Then HttpWResp.Close()
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

    End Sub

    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs)
        If HDNReqId.Value <> "" Then
            DownLoadReqFile(HDNReqId.Value)
        End If
    End Sub

    Private Sub ShowOutput(ByVal sOutput As String)
        dvResult.InnerHtml = sOutput
    End Sub
End Class
