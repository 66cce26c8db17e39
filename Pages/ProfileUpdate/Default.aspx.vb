Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext

Partial Class _Default
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Protected Sub btnlogin_Click(sender As Object, e As EventArgs)
        ' The password and the new one reach ProUpdate in the session, not in its address.
        Session("ProUpdPwd") = "PASSWORD"
        Session("ProUpdNPwd") = "PASSWORD"
        Response.Redirect("ProUpdate.aspx?U=USER0001&PAN=ABCDE1234F&DOB=01-Jan-1970&DESIG=Director&Mob=9000000000&Email=user@mail.example")
    End Sub
    Protected Sub btnConso_Click(sender As Object, e As EventArgs)

       RedirectThroughLogin("Pview=Conso&FY=2012&Q=3&FT=26Q&RN=012345678901234&BC=0220456&CN=00006&CD=04-Jul-2012&CA=4950.00&P123=AAAAA1111A$BBBBB2222B$CCCCC3333C&A123=1590.00$2470.00$890.00")

    End Sub
    Protected Sub btnJustReq_Click(sender As Object, e As EventArgs)
        RedirectThroughLogin("Pview=Just&FY=2012&Q=3&FT=26Q&RN=012345678901234&BC=0220456&CN=00006&CD=04-Jul-2012&CA=4950.00&P123=AAAAA1111A$BBBBB2222B$CCCCC3333C&A123=1590.00$2470.00$890.00")
    End Sub
    Protected Sub btnDeductorReg_Click(sender As Object, e As EventArgs)
        Response.Redirect("DeductorReg.aspx")
    End Sub
    Protected Sub btnDownloads_Click(sender As Object, e As EventArgs)
        RedirectThroughLogin("Pview=Down")
    End Sub
    Protected Sub btnReq16A_Click(sender As Object, e As EventArgs)
        RedirectThroughLogin("Pview=Req16A&FY=2012&Q=3&FT=26Q&RN=012345678901234&BC=0220456&CN=00006&CD=04-Jul-2012&CA=4950.00&P123=AAAAA1111A$BBBBB2222B$CCCCC3333C&A123=1590.00$2470.00$890.00")
    End Sub
    Private Sub RedirectThroughLogin(sQuery As String)
        ' The password reaches the login in the session, not in its address.
        Session("LoginPwd") = "PASSWORD"
        Response.Redirect("../Login.aspx?U=USER0001&T=MUMB54321C&" & sQuery)
    End Sub
End Class
