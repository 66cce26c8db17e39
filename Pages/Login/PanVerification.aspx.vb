Imports MDATDS
Imports System.Web.SessionState
Imports System.Collections.Generic
Imports System.Net
Imports System.IO
Partial Public Class PanVerification
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Private ObjM As New MDATDS.TRACESTDS
    Private ccCookie As New CookieContainer()
    Private sPostString As String = String.Empty
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            If Not Session("Cc") Is Nothing Then
                spnInfo.InnerHtml = "Processing Please Wait..............."
                Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "Init();", True)
            Else
                spnInfo.InnerHtml = "Session Expired! Please login again...... "
            End If

        End If
    End Sub
    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sPageHtml, sPostUrl, sRefUrl As String
        sPageHtml = Nothing : sPostUrl = Nothing : sRefUrl = Nothing
        Dim sResult As String = ObjM.ChkInternet()
        If sResult <> "OK" Then
            spnInfo.InnerText = sResult : Exit Sub
        End If
        'Calling next step of TRACES.gov.in
        ccCookie = DirectCast(Session("Cc"), CookieContainer)
        Session.Remove("Cc")
        Dim sPanFile As String = Nothing
        If Not Session("PlistPath") Is Nothing Then
            sPanFile = Session("PlistPath").ToString
            Session.Remove("PlistPath")
        Else
            ShowOutput("<center><b><span class=""clsRed"">Session Expired! Please login again.... </span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = "" : Exit Sub
        End If
        sRefUrl = "https://www.tdscpc.gov.in/app" : sPostUrl = "https://www.tdscpc.gov.in/app/ded/panverify.xhtml"
        Dim sVState As String = Nothing
        Try
            sPageHtml = ObjM.GetWebResponseString(sPostUrl, sRefUrl, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,application/javascript, application/ecmascript, application/x-ecmascript, */*", ccCookie, Nothing, Nothing)
            sVState = ObjM.GetFieldValue(sPageHtml, "javax.faces.ViewState", False, True)
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" & ObjM.reqUrl & "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = "" : Exit Sub
        End Try
        Dim sNewPanFile As String = sPanFile + "a"
        If System.IO.File.Exists(sPanFile) Then
            Dim sr As StreamReader = New StreamReader(sPanFile)
            Dim writer As TextWriter = New StreamWriter(sNewPanFile, True)
            Dim line As String
            line = sr.ReadLine()
            While line IsNot Nothing
                sPostString = String.Empty
                sPostString += "pannumber=" + line
                sPostString += "&frmType1=26Q"
                sPostString += "&clickGo1=Go"
                sPostString += "&pandetailsForm1_SUBMIT=1"
                sPostString += "&javax.faces.ViewState=" + sVState
                sRefUrl = sPostUrl
                sPostUrl = "https://www.tdscpc.gov.in/app/ded/panverify.xhtml"
                Try
                    sPageHtml = ObjM.GetWebResponseString(sPostUrl, sRefUrl, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,q=0.9, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
                    sVState = ObjM.GetFieldValue(sPageHtml, "javax.faces.ViewState", False, True)
                Catch
                    sPageHtml = "CatchException"
                End Try
                If sPageHtml.Contains("PAN Details") Then
                    sPageHtml = getTabData(sPageHtml, "userList w990 marginTop10")
                    If sPageHtml = "" Then
                        sPageHtml = "Error"
                    End If
                ElseIf sPageHtml.Contains("CatchException") Then
                    sPageHtml = "UrlError"
                Else
                    sPageHtml = "Error"
                End If
                sPageHtml = line + ":" + sPageHtml
                writer.WriteLine(sPageHtml)
                line = sr.ReadLine()
            End While
            sr.Close() : writer.Close()
            ShowOutput("<center><b><span class=""clsRed"">Successfully Verified</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = "" : Exit Sub
        Else
            ShowOutput("<center><b><span class=""clsRed"">File does not exists</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = "" : Exit Sub
        End If
    End Sub
    Public Function getTabData(ByVal sPageHtml As String, ByVal sClass As String) As String
        Dim sStr As String = String.Empty
        Dim iPos As Integer = 0 : Dim iEPos As Integer = 0
        Dim sRetVal As String = Nothing
        sClass = "class=""" + sClass + """"
        If sPageHtml.Contains(sClass) Then
            iPos = sPageHtml.IndexOf(sClass)
            If iPos >= 0 Then
                sStr = sClass
                Do
                    Try
                        sStr = sPageHtml.Substring(iPos - 1, 6)
                        iPos = iPos - 1
                    Catch
                        ' The page's start is reached with no table before the class: nothing is found.
                        iPos = -1
                        Exit Do
                    End Try
                Loop Until sStr.ToUpper = "<TABLE"
                If iPos >= 0 Then iEPos = sPageHtml.IndexOf("</table>", iPos)
            End If
            If iPos >= 0 AndAlso iEPos >= 0 Then
                sRetVal = sPageHtml.Substring(iPos, iEPos - iPos)
                sRetVal = sRetVal.Replace(vbLf, "").Replace(vbTab, "").Replace(vbCr, "")
                sRetVal = sRetVal.Replace("<table class=""userList w990 marginTop10""><tr><th class=""w195 whiteFont leftAlign"">Status</th>", "")
                sRetVal = sRetVal.Replace("</td></tr>", "").Replace("<td class=""even width150"" id=""status"">", "")
                sRetVal = sRetVal.Replace("</td><th class=""w195 whiteFont leftAlign"">Name</th><td class=""even"" id=""name"">", ",")
            End If
        End If
        Return sRetVal
    End Function
    Private Sub ShowOutput(ByVal sOutput As String)
        dvResult.InnerHtml = sOutput
    End Sub
End Class
