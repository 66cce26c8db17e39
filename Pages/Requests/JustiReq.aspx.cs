using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Web.Security;
using System.Web.SessionState;

using System.Net;

using MDATDS;

public partial class JustiReq : System.Web.UI.Page
{
    /// <summary>
    /// One helper instance per page request; it makes every portal call and reads fields out of the
    /// returned HTML.
    /// </summary>
    private TRACESTDS ObjM = new TRACESTDS();

    /// <summary>
    /// The portal login cookies. All four requests must share this one container so that the portal
    /// treats them as one session.
    /// </summary>
    private CookieContainer ccCookie;
    private string sPostString;

    public JustiReq()
    {
        ccCookie = new CookieContainer();
        sPostString = string.Empty;
    }
    /// <summary>
    /// The first load only checks for a saved login and registers Init(). The request itself runs
    /// in btnLoad_Click.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            if (Session["Cc"] != null)
            {
                spnInfo.InnerHtml = "Processing Please Wait...............";
                this.Page.ClientScript.RegisterStartupScript(this.Page.GetType(), "jsstring", "Init();", true);
            }
            else
            {
                spnInfo.InnerHtml = "Session Expired! Please login again.... ";
            }
        }
    }
    /// <summary>
    /// Same four-step chain as the consolidated-file page, with two differences: the justification
    /// form is used, and the type value is dt=6. Each post needs the ViewState from the page the
    /// step before returned.
    /// </summary>
    protected void btnLoad_Click(object sender, EventArgs e)
    {
        string sResult = null;
        string sUrl = null;
        string sReferer = null;
        string sViewState = null;
        string sTan = null;
        string sAuthCode = null;

        // Any result other than "OK" is shown to the user and stops the chain.
        string sChkInternet = ObjM.ChkInternet();

        if (sChkInternet != "OK")
        {
            spnInfo.InnerText = sChkInternet;
            return;
        }

        // The saved login is taken out of session at once, so it backs a single attempt even if a
        // later step fails.
        ccCookie = (CookieContainer)Session["Cc"];
        Session.Remove("Cc");

        string sFyr = null;
        string sQtr = null;
        string sFrmType = null;
        string sRcptNo = null;
        string sBsrCode = null;
        string sCNo = null;
        string sCdate = null;
        string sCAmt = null;
        string sP1 = null;
        string sP2 = null;
        string sP3 = null;
        string sA1 = null;
        string sA2 = null;
        string sA3 = null;

        // All fourteen session values must exist. If any is missing, the user sees a
        // session-expired message and nothing is removed. If all exist, they are removed after
        // reading, so each set is used only once.
        if (Session["Fyr"] != null && Session["Qtr"] != null && Session["Frmtype"] != null && Session["RcptNo"] != null && Session["BsrCode"] != null && Session["CNo"] != null && Session["Cdate"] != null && Session["CAmt"] != null && Session["P1"] != null && Session["P2"] != null && Session["P3"] != null && Session["A1"] != null && Session["A2"] != null && Session["A3"] != null)
        {
            sFyr = Session["Fyr"].ToString();
            sQtr = Session["Qtr"].ToString();
            sFrmType = Session["Frmtype"].ToString();
            sRcptNo = Session["RcptNo"].ToString();
            sBsrCode = Session["BsrCode"].ToString();
            sCNo = Session["CNo"].ToString();
            sCdate = Session["Cdate"].ToString();
            sCAmt = Session["CAmt"].ToString();
            sP1 = Session["P1"].ToString();
            sP2 = Session["P2"].ToString();
            sP3 = Session["P3"].ToString();
            sA1 = Session["A1"].ToString();
            sA2 = Session["A2"].ToString();
            sA3 = Session["A3"].ToString();

            Session.Remove("Fyr");
            Session.Remove("Qtr");
            Session.Remove("Frmtype");
            Session.Remove("RcptNo");
            Session.Remove("BsrCode");
            Session.Remove("CNo");
            Session.Remove("Cdate");
            Session.Remove("CAmt");
            Session.Remove("P1");
            Session.Remove("P2");
            Session.Remove("P3");
            Session.Remove("A1");
            Session.Remove("A2");
            Session.Remove("A3");
        }
        else
        {
            ShowOutput("<center><b><span class=\"clsRed\">Session Expired! Please login again.... </span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
            return;
        }

        // A GET of the justification report form, made only to collect its ViewState.
        sReferer = "https://www.tdscpc.gov.in/app";
        sUrl = "https://www.tdscpc.gov.in/app/ded/justrepdwnld.xhtml";

        try
        {
            sResult = ObjM.GetWebResponseString(sUrl, sReferer, "GET", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css,application/javascript, application/ecmascript, application/x-ecmascript, */*", ccCookie, null, null);
            sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", false, true);
        }
        catch (Exception)
        {
            ShowOutput("<center><b><span class=\"clsRed\">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
            return;
        }

        // This form posts download_justReport and justificationForm_SUBMIT in place of the
        // consolidated-file form's names. The ViewState is appended as returned, not URL encoded.
        sPostString = string.Empty;
        sPostString = sPostString + "finYr=" + HttpUtility.UrlEncode(sFyr.Trim());
        sPostString = sPostString + "&qrtr=" + HttpUtility.UrlEncode(sQtr.Trim());
        sPostString = sPostString + "&frmType=" + HttpUtility.UrlEncode(sFrmType.Trim());

        sPostString = sPostString + "&download_justReport=Go";

        sPostString = sPostString + "&justificationForm_SUBMIT=1";

        sPostString = sPostString + "&javax.faces.ViewState=" + sViewState;

        sReferer = sUrl;

        // dt=6 here must match dt=6 in the servlet URL at the end of the chain.
        sUrl = "https://www.tdscpc.gov.in/app/ded/downloadreqspec.xhtml?dt=6&qr=" + HttpUtility.UrlEncode(sQtr.Trim()) + "&fy=" + HttpUtility.UrlEncode(sFyr.Trim()) + "&ft=" + HttpUtility.UrlEncode(sFrmType.Trim());

        try
        {
            sResult = ObjM.GetWebResponseString(sUrl, sReferer, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString);
            sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", false, true);
            // The TAN comes from this returned page, not from session, and is posted back in the
            // verification step.
            sTan = ObjM.GetFieldValue(sResult, "tan", false, false);
        }
        catch (Exception)
        {
            ShowOutput("<center><b><span class=\"clsRed\">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
            return;
        }

        // The verification post carries an empty authcode and fixed flags, including dedCount=3
        // for the three PAN and amount pairs below.
        sPostString = string.Empty;
        sPostString = sPostString + "authcode=";

        sPostString = sPostString + "&stmtSpecKyc=1";

        sPostString = sPostString + "&frmType=" + HttpUtility.UrlEncode(sFrmType.Trim());

        sPostString = sPostString + "&bforeLogin=3";

        sPostString = sPostString + "&finYr=" + HttpUtility.UrlEncode(sFyr.Trim());

        sPostString = sPostString + "&qrtr=" + HttpUtility.UrlEncode(sQtr.Trim());

        sPostString = sPostString + "&tan=" + HttpUtility.UrlEncode(sTan.Trim());

        sPostString = sPostString + "&token=" + HttpUtility.UrlEncode(sRcptNo.Trim());

        sPostString = sPostString + "&isChlnNil=true";

        sPostString = sPostString + "&dedCount=3";

        sPostString = sPostString + "&cinbinValue=false";

        sPostString = sPostString + "&bkEntryValue=false";

        sPostString = sPostString + "&bkEntryFlgChk=false";

        sPostString = sPostString + "&bsr=" + HttpUtility.UrlEncode(sBsrCode.Trim());

        sPostString = sPostString + "&dtoftaxdep=" + HttpUtility.UrlEncode(sCdate.Trim());

        sPostString = sPostString + "&csn=" + HttpUtility.UrlEncode(sCNo.Trim());

        sPostString = sPostString + "&chlnamt=" + HttpUtility.UrlEncode(sCAmt.Trim());

        sPostString = sPostString + "&panAmtValue=false";

        sPostString = sPostString + "&pan1=" + HttpUtility.UrlEncode(sP1.Trim());

        sPostString = sPostString + "&pan2=" + HttpUtility.UrlEncode(sP2.Trim());

        sPostString = sPostString + "&pan3=" + HttpUtility.UrlEncode(sP3.Trim());

        sPostString = sPostString + "&amt1=" + HttpUtility.UrlEncode(sA1.Trim());

        sPostString = sPostString + "&amt2=" + HttpUtility.UrlEncode(sA2.Trim());

        sPostString = sPostString + "&amt3=" + HttpUtility.UrlEncode(sA3.Trim());

        sPostString = sPostString + "&clickKYC=Proceed";

        sPostString = sPostString + "&dedkyc_SUBMIT=1";

        sPostString = sPostString + "&javax.faces.ViewState=" + sViewState;

        sReferer = sUrl;

        sUrl = "https://www.tdscpc.gov.in/app/ded/kyc3form.xhtml";

        try
        {
            sResult = ObjM.GetWebResponseString(sUrl, sReferer, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString);
        }
        catch (Exception)
        {
            ShowOutput("<center><b><span class=\"clsRed\">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
            return;
        }

        // If the reply still contains stmtSpecKyc, the portal has rejected the details. Only its
        // err_Summary text is shown, and the chain ends.
        if (sResult.Contains("stmtSpecKyc"))
        {
            sResult = ObjM.GetDivInnTEXT(sResult, "err_Summary");
            ShowOutput("<center><b><span class=\"clsRed\">" + sResult + "</span></b><br /><br /><center><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
            return;
        }

        // A passed verification page supplies the authcode and a new ViewState, and the confirm
        // post needs both.
        sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", false, true);
        sAuthCode = ObjM.GetFieldValue(sResult, "authcode", false, false);

        sPostString = string.Empty;
        sPostString = sPostString + "authcode=" + HttpUtility.UrlEncode(sAuthCode.Trim());

        sPostString = sPostString + "&redirect=Proceed with Transaction";

        sPostString = sPostString + "&dedkyc_SUBMIT=1";

        sPostString = sPostString + "&javax.faces.ViewState=" + sViewState;

        sReferer = sUrl;

        // The final servlet call creates the request. Its fy, qr, ft and dt must agree with the
        // earlier steps.
        sUrl = "https://www.tdscpc.gov.in/app/srv/CreateDwnldReqServlet?fy=" + HttpUtility.UrlEncode(sFyr.Trim()) + "&qr=" + HttpUtility.UrlEncode(sQtr.Trim()) + "&ft=" + HttpUtility.UrlEncode(sFrmType.Trim()) + "&dt=6";

        try
        {
            sResult = ObjM.GetWebResponseString(sUrl, sReferer, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString);

            // A confirmation reply is cut down to the myProfile div. Anything else is shown in
            // full.
            if (sResult.Contains("Download Request Confirmation"))
            {
                sResult = ObjM.getDIVFvalue(sResult, "myProfile");
                ShowOutput(sResult);
                spnInfo.InnerText = "";
            }
            else
            {
                ShowOutput(sResult);
                spnInfo.InnerText = "";
            }
        }
        catch (Exception)
        {
            ShowOutput("<center><b><span class=\"clsRed\">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
            return;
        }
    }
    /// <summary>
    /// The output is written as raw HTML into dvResult.
    /// </summary>
    private void ShowOutput(string sOutput)
    {
        dvResult.InnerHtml = sOutput;
    }
}
