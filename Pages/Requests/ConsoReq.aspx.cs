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

public partial class ConsoReq : System.Web.UI.Page
{
    /// <summary>
    /// One helper instance per page request; it makes every portal call, pulls form fields out of
    /// the returned HTML and builds the text shown on failure.
    /// </summary>
    private TRACESTDS ObjM = new TRACESTDS();

    /// <summary>
    /// Holds the portal login cookies. Every request in the chain must reuse this same container,
    /// or the portal will not see the steps as one logged-in sequence.
    /// </summary>
    private CookieContainer ccCookie;
    private string sPostString;

    /// <summary>
    /// The constructor starts with an empty container. btnLoad_Click replaces it with the one saved
    /// in session before any portal request is made.
    /// </summary>
    public ConsoReq()
    {
        ccCookie = new CookieContainer();
        sPostString = string.Empty;
    }

    /// <summary>
    /// On the first load, the page only checks that a saved login exists. If it does, the startup
    /// script Init() is registered, and the real work runs later in btnLoad_Click.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            if (Session["Cc"] != null)
            {
                // The Cc check here only decides which message is shown. btnLoad_Click checks
                // session again and does not rely on this.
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
    /// Runs four portal requests in a fixed order: open the request form, post the year, quarter
    /// and form type, post the verification details, then confirm. Each step reads the ViewState
    /// from the page the step before returned, so the steps cannot be reordered or skipped.
    /// </summary>
    protected void btnLoad_Click(object sender, EventArgs e)
    {
        string sResult = null;
        string sUrl = null;
        string sReferer = null;
        string sViewState = null;
        string sTan = null;
        string sAuthCode = null;

        // Any answer other than exactly "OK" stops the request, and the returned text is shown as
        // it stands.
        string sChkInternet = ObjM.ChkInternet();

        if (sChkInternet != "OK")
        {
            spnInfo.InnerText = sChkInternet;
            return;
        }

        // The login cookies are taken out of session at once, so a saved login backs only one
        // attempt, whatever its outcome. A second click finds no login and stops.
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

        // All fourteen values must be present. If any one is missing, nothing is read or removed
        // and the user is told the session expired. If all are present, they are removed right
        // after reading, so they serve one attempt only.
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

        // First step: a GET of the consolidated-file form. It only gathers the JSF ViewState token
        // needed for the next post.
        sReferer = "https://www.tdscpc.gov.in/app";
        sUrl = "https://www.tdscpc.gov.in/app/ded/nsdlconsofile.xhtml";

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

        // The field names and the fixed download_conso and requestnsdlconsoForm_SUBMIT pairs copy
        // what the portal form posts. The ViewState is added without URL encoding, exactly as
        // GetFieldValue returns it.
        sPostString = string.Empty;
        sPostString = sPostString + "finYr=" + HttpUtility.UrlEncode(sFyr.Trim());
        sPostString = sPostString + "&qrtr=" + HttpUtility.UrlEncode(sQtr.Trim());
        sPostString = sPostString + "&frmType=" + HttpUtility.UrlEncode(sFrmType.Trim());

        sPostString = sPostString + "&download_conso=Go";

        sPostString = sPostString + "&requestnsdlconsoForm_SUBMIT=1";

        sPostString = sPostString + "&javax.faces.ViewState=" + sViewState;

        // The referer of each step is the URL of the step before, the way a browser would chain
        // them.
        sReferer = sUrl;

        // dt=5 in this URL must match dt=5 in the final servlet URL. Both take the same qr, fy and
        // ft values as the post body.
        sUrl = "https://www.tdscpc.gov.in/app/ded/downloadreqspec.xhtml?dt=5&qr=" + HttpUtility.UrlEncode(sQtr.Trim()) + "&fy=" + HttpUtility.UrlEncode(sFyr.Trim()) + "&ft=" + HttpUtility.UrlEncode(sFrmType.Trim());

        // If TCode returns the string "false", the chain stops before any verification data is
        // sent.
        string gResult = ObjM.TCode("Conso");
        if (gResult == "false")
        {
            ShowOutput("<center><b><span class=\"clsRed\">Error Occured While Resolving Url : " + sUrl + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
            return;
        }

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

        // The TAN is not taken from session. It is read from the page the portal returns, so the
        // tan field below is whatever value that page carries.
        sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", false, true);
        sTan = ObjM.GetFieldValue(sResult, "tan", false, false);

        // The verification form starts with an empty authcode, because the portal issues one only
        // after this step passes. isChlnNil, dedCount=3 and the false flags are sent as fixed
        // values on every request.
        sPostString = string.Empty;
        sPostString = sPostString + "authcode=";

        sPostString = sPostString + "&stmtSpecKyc=1";

        sPostString = sPostString + "&frmType=" + HttpUtility.UrlEncode(sFrmType.Trim());

        sPostString = sPostString + "&bforeLogin=3";

        sPostString = sPostString + "&finYr=" + HttpUtility.UrlEncode(sFyr.Trim());

        sPostString = sPostString + "&qrtr=" + HttpUtility.UrlEncode(sQtr.Trim());

        sPostString = sPostString + "&tan=" + HttpUtility.UrlEncode(sTan.Trim());

        // The session value RcptNo is posted as the token field.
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

        // The three PAN and amount pairs are posted in the order P1/A1, P2/A2, P3/A3, matching the
        // fixed dedCount of 3.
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

        // When verification fails, the portal returns the same form, which still contains
        // stmtSpecKyc. In that case only the err_Summary text is shown, and the chain stops
        // without confirming.
        if (sResult.Contains("stmtSpecKyc"))
        {
            sResult = ObjM.GetDivInnTEXT(sResult, "err_Summary");
            ShowOutput("<center><b><span class=\"clsRed\">" + sResult + "</span></b><br /><br /><center><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
            return;
        }

        // A page without stmtSpecKyc is taken as passed. It carries a fresh ViewState and an
        // authcode, and both must go back in the confirm post.
        sViewState = ObjM.GetFieldValue(sResult, "javax.faces.ViewState", false, true);
        sAuthCode = ObjM.GetFieldValue(sResult, "authcode", false, false);

        sPostString = string.Empty;
        sPostString = sPostString + "authcode=" + HttpUtility.UrlEncode(sAuthCode.Trim());

        sPostString = sPostString + "&redirect=Proceed with Transaction";

        sPostString = sPostString + "&dedkyc_SUBMIT=1";

        sPostString = sPostString + "&javax.faces.ViewState=" + sViewState;

        sReferer = sUrl;

        // Last step: the servlet that creates the download request. Its fy, qr and ft values must
        // equal those used in the earlier steps.
        sUrl = "https://www.tdscpc.gov.in/app/srv/CreateDwnldReqServlet?fy=" + HttpUtility.UrlEncode(sFyr.Trim()) + "&qr=" + HttpUtility.UrlEncode(sQtr.Trim()) + "&ft=" + HttpUtility.UrlEncode(sFrmType.Trim()) + "&dt=5";

        try
        {
            sResult = ObjM.GetWebResponseString(sUrl, sReferer, "POST", "image/gif, image/jpeg, image/pjpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application,text/html,application/xhtml+xml,application/xml,text/css, */*", ccCookie, "application/x-www-form-urlencoded", sPostString);

            // Only a confirmation page is trimmed to its myProfile div. Any other reply is shown
            // as the whole returned HTML.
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
    /// The text is set as InnerHtml, so callers pass ready-made markup.
    /// </summary>
    private void ShowOutput(string sOutput)
    {
        dvResult.InnerHtml = sOutput;
    }
}
