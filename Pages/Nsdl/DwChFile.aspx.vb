Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Net

Public Class DwChFile
    Inherits System.Web.UI.Page

    Dim ccCookie As New CookieContainer
    Dim sPostString As String = String.Empty

    Protected hdnA1 As Global.System.Web.UI.WebControls.HiddenField
    Protected hdnA2 As Global.System.Web.UI.WebControls.HiddenField
    Protected hdnA3 As Global.System.Web.UI.WebControls.HiddenField
    Protected btnLoad As Global.System.Web.UI.WebControls.Button
    Protected spnInfo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected dvResult As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Private ObjM As New SolviNo.Mastvat1()

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not IsPostBack Then

            spnInfo.InnerHtml = "Downloading Please Wait............"

            If Not Request.Params("T") Is Nothing Then
                If Request.Params("T").Trim() <> "" Then
                    hdnA1.Value = Request.Params("T").Trim().ToUpper()
                End If
            End If
            If Not Request.Params("FD") Is Nothing Then
                If Request.Params("FD").Trim() <> "" Then
                    hdnA2.Value = Request.Params("FD").Trim()
                End If
            End If
            If Not Request.Params("TD") Is Nothing Then
                If Request.Params("TD").Trim() <> "" Then
                    hdnA3.Value = Request.Params("TD").Trim()
                End If
            End If
            Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "Init();", True)
        End If
    End Sub

    Private Function Checklogin(ByVal sTan As String, ByVal sFromDate As String, ByVal sToDate As String) As String

        Try
            Dim request As HttpWebRequest = CType(WebRequest.Create("https://www.tin-nsdl.com"), HttpWebRequest)
            request.Timeout = 30000
            Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
            response.Close()
            request.Abort()
        Catch
            Return "You are not Connected to Internet.Please check your Internet Connection to use Online Activities..."
        End Try

        ' Each date is ddMMyyyy, so at least eight characters.
        If sTan <> "" And Len(sFromDate) >= 8 And Len(sToDate) >= 8 Then
            Return "OK"
        Else
            Return "Some Information Missing. Please make sure you have entered Correct Information "
        End If

    End Function

    Protected Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim FileName As String = Nothing
        Dim SaveTo As String = Nothing

        Dim objResp As HttpWebResponse = Nothing

        System.Net.ServicePointManager.Expect100Continue = False

        Dim sCheckResult As String

        Dim sPageHtml As String
        sCheckResult = Checklogin(hdnA1.Value, hdnA2.Value, hdnA3.Value)

        If sCheckResult <> "OK" Then
            spnInfo.InnerText = sCheckResult
            Exit Sub
        End If

        Try
            sPageHtml = ObjM.GetWebResponseString("https://tin.tin.nsdl.com/oltas/index.html", Nothing, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml, */*", ccCookie, Nothing, Nothing)
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        sPostString = String.Empty

        sPostString = sPostString + "firstTime=yes"
        sPostString = sPostString + "&submit=+++++TAN+Based+View++++++"

        Try
            sPageHtml = ObjM.GetWebResponseString("https://tin.tin.nsdl.com/oltas/servlet/TanSearch", "https://tin.tin.nsdl.com/oltas/index.html", "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, text/css, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)
        Catch
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        sPostString = String.Empty
        sPostString = sPostString + "appUser=T"
        sPostString = sPostString + "&HIDDEN_TAN_FROM_DT_DD=01"
        sPostString = sPostString + "&HIDDEN_TAN_FROM_DT_MM=04"
        sPostString = sPostString + "&HIDDEN_TAN_TO_DT_DD=31"
        sPostString = sPostString + "&HIDDEN_TAN_TO_DT_MM=03"
        sPostString = sPostString + "&HIDDEN_TAN_TO_DT_YY="
        sPostString = sPostString + "&TAN_NO=" + hdnA1.Value.Trim()
        sPostString = sPostString + "&TAN_FROM_DT_DD=" + hdnA2.Value.Trim().Substring(0, 2)
        sPostString = sPostString + "&TAN_FROM_DT_MM=" + hdnA2.Value.Trim().Substring(2, 2)
        sPostString = sPostString + "&TAN_FROM_DT_YY=" + hdnA2.Value.Trim().Substring(4, 4)
        sPostString = sPostString + "&TAN_TO_DT_DD=" + hdnA3.Value.Trim().Substring(0, 2)
        sPostString = sPostString + "&TAN_TO_DT_MM=" + hdnA3.Value.Trim().Substring(2, 2)
        sPostString = sPostString + "&TAN_TO_DT_YY=" + hdnA3.Value.Trim().Substring(4, 4)
        sPostString = sPostString + "&submit=Download+Challan+file"
        sPostString = sPostString + "&appUser=T"

        Try
            objResp = ObjM.GetWebResponse("https://tin.tin.nsdl.com/oltas/servlet/TanSearch", "https://tin.tin.nsdl.com/oltas/servlet/TanSearch", "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString)

            FileName = getFileName(objResp.Headers.ToString)

            Dim DirPath As String = Server.MapPath("~/CSI-Downloads/")

            If Not Directory.Exists(DirPath) Then
                Directory.CreateDirectory(DirPath)
            End If

            SaveTo = DirPath + Path.GetFileName(FileName.Trim())
            If Not Path.GetFullPath(SaveTo).StartsWith(Path.GetFullPath(DirPath), StringComparison.OrdinalIgnoreCase) OrElse Path.GetFileName(SaveTo) = ".." Then
                Throw New IOException("Invalid file name.")
            End If
            Dim MyStream As Stream : MyStream = objResp.GetResponseStream() : Dim ByteBuffer As Byte()
            ByteBuffer = New Byte(99999) {} : Dim BytesLength As Integer : BytesLength = ByteBuffer.Length
            Dim TotalTransferdBytes As Integer : TotalTransferdBytes = 0 : Dim TransferdBytes As Integer : TransferdBytes = 0 : While BytesLength > 0
                TransferdBytes = MyStream.Read(ByteBuffer, TotalTransferdBytes, BytesLength)
                If TransferdBytes = 0 Then
                    Exit While
                End If
                TotalTransferdBytes += TransferdBytes : BytesLength -= TransferdBytes
                ' A full buffer is doubled, so a file of any size is read whole.
                If BytesLength = 0 Then Array.Resize(ByteBuffer, ByteBuffer.Length * 2) : BytesLength = ByteBuffer.Length - TotalTransferdBytes
            End While
            Using MyFileStream As New FileStream(SaveTo, FileMode.Create, FileAccess.Write)
                MyFileStream.Write(ByteBuffer, 0, TotalTransferdBytes)
            End Using
            MyStream.Close()

        Catch
            If objResp IsNot Nothing Then objResp.Close()
            ShowOutput("<center><b><span class=""clsRed"">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=""button"" value=""Close"" onClick=""window.close();"" /></center>")
            spnInfo.InnerText = ""
            Exit Sub
        End Try

        ShowOutput("<center><span class=""clsRed"">Download Complete..<br /><br />Your Downloaded File Path -->>  <b>" + SaveTo + "</b></span><br /><br /></center>")
        spnInfo.InnerText = " "

        Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "CloseWin();", True)

    End Sub


    Public Function getFileName(ByVal sPageHtml As String) As String

        Dim sStart As String = String.Empty
        Dim intStart As Integer = 0
        Dim intEnd As Integer = 0

        Dim FileName As String = Nothing

        Dim sToSearch As String = "Vary"

        If sPageHtml.Contains(sToSearch) Then
            intStart = sPageHtml.IndexOf(sToSearch)
            If intStart >= 0 Then
                sStart = sToSearch

                While sStart <> "filename="
                    Try

                        sStart = sPageHtml.Substring((intStart - 1), 9)
                        intStart = intStart - 1
                    Catch
                        Return Nothing
                    End Try
                End While
                intEnd = sPageHtml.IndexOf("Vary", intStart)
            End If
            If intStart >= 0 AndAlso intEnd >= 0 Then

                FileName = sPageHtml.Substring(intStart, intEnd - intStart)
                FileName = FileName.Replace("filename=", "")
            End If
        End If

        Return FileName

    End Function

    Private Sub ShowOutput(ByVal sOutput As String)
        dvResult.InnerHtml = sOutput
    End Sub

End Class
