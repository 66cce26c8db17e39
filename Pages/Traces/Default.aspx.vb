Imports MDATDS
Imports System.Web.Configuration

Partial Class _Default
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Protected Sub btnlogin_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=ProUp&PAN=ABCPX1234Z&DOB=01-Jan-1970&DESIG=Director&NPwd=YOUR_PASSWORD&Mob=9000000000&Email=deductor@mail.example")
    End Sub

    Protected Sub btnConso_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=Conso&FY=2012&Q=3&FT=26Q&RN=050190100294526&BC=0220456&CN=00006&CD=04-Jul-2012&CA=4950.00&P123=AAAPA1111A$AAAPB2222B$AAAPC3333C&A123=1590.00$2470.00$890.00")
    End Sub

    Protected Sub btnJustReq_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=Just&FY=2012&Q=3&FT=26Q&RN=050190100294526&BC=0220456&CN=00006&CD=04-Jul-2012&CA=4950.00&P123=AAAPA1111A$AAAPB2222B$AAAPC3333C&A123=1590.00$2470.00$890.00")
    End Sub

    Protected Sub btnDeductorReg_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("DeductorReg.aspx")
    End Sub

    Protected Sub btnDownloads_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=Down")
    End Sub

    Protected Sub btnReq16A_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=Req16A&FY=2012&Q=3&FT=26Q&RN=050190100294526&BC=0220456&CN=00006&CD=04-Jul-2012&CA=4950.00&P123=AAAPA1111A$AAAPB2222B$AAAPC3333C&A123=1590.00$2470.00$890.00")
    End Sub

    Protected Sub btnlog_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=Down")
    End Sub

    Protected Sub btnDownConso_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=CDown")
    End Sub

    Protected Sub btnDefaultDown_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=DefDown")
    End Sub

    Protected Sub btnDown16A_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=16ADown")
    End Sub

    Protected Sub btnConDitionDown_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("Login.aspx?U=DEMO0001&P=YOUR_PASSWORD&T=DELD67890E&Pview=SpDown$2012-13$Q3$26Q/ 27Q$16A")
    End Sub
End Class
