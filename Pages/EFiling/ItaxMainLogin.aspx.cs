/*
 * Logs a user into the income tax e-Filing portal from credentials and a task type passed in the
 * query string, then redirects to the page for that task. Page_Load runs on the first GET: it
 * validates the parameters and a time-derived SCode, checks any input files, stores everything in
 * Session and registers the client call Init(1). btnLoad_Click then runs in phases chosen by hdn1.
 * When hdn1 is empty it fetches the portal login page and a captcha and shows Panel1; when it is
 * "2" it fetches a fresh captcha; any other value logs in through ObjM.ITaxLogin. After a login it
 * removes the session keys it read, puts back the ones that task type needs, and redirects with a
 * newly computed SCode. The CookieContainer passed to each portal call is kept under Session["Cc"]
 * so later postbacks reuse the same portal cookies.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Net;
using System.IO;
using System.Text.RegularExpressions;
using System.Net.Security;

public partial class ItaxMainLogin : System.Web.UI.Page
{
    /// <summary>
    /// ASP.NET builds a new page instance for every request, so this container starts empty each
    /// time. Only the first-phase postback fills it, and only through the copy saved in
    /// Session["Cc"] do its cookies reach later postbacks.
    /// </summary>
    CookieContainer ccCookie = new CookieContainer();
    string sPostString = string.Empty;
    /// <summary>
    /// Static, so one delegate is shared by every request in the app domain. It is assigned lazily
    /// in btnLoad_Click.
    /// </summary>
    private static RemoteCertificateValidationCallback RemoteCertValCallBack;
    /// <summary>
    /// Proxy whose methods do all the portal traffic; its reqUrl is shown in the connection error
    /// messages.
    /// </summary>
    ItaxWS.ITAXWS ObjM = new ItaxWS.ITAXWS();

    /// <summary>
    /// Handles only the initial non-postback request: it reads and checks the query parameters and
    /// copies them into Session for btnLoad_Click. On any failure it writes a message into dvResult
    /// and returns before the Init(1) script is registered, so no postback is started.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            // Panel1 stays hidden until the first btnLoad_Click phase has fetched a captcha.
            Panel1.Visible = false;
            string sUID = null, sPWD = null, sDOB = null, sAY = null, sSCode = null, sFP = null, sAck1 = null;
            string sTType = null;
            string sMsg1 = "";
            
            // The expected SCode is the current time formatted as "yyyyddHHMM", parsed as a number
            // and multiplied by 87.37. A link passes only if its SCode equals this string at the
            // moment of the request, so the sender must use the same formula and the same time
            // slot.
            double res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 87.37;
            sSCode = res.ToString();

            // Each parameter is kept only if it is present and non-blank after trimming; a blank
            // value stays null and counts as missing below. The UID is also upper-cased.
            if (Request.Params["U"] != null && Request.Params["U"].Trim() != "")
            {
                sUID = Request.Params["U"].Trim().ToUpper();
            }
            if (Request.Params["P"] != null && Request.Params["P"].Trim() != "")
            {
                sPWD = Request.Params["P"].Trim();
            }
            if (Request.Params["D"] != null && Request.Params["D"].Trim() != "")
            {
                sDOB = Request.Params["D"].Trim();
            }
            if (Request.Params["AY"] != null && Request.Params["AY"].Trim() != "")
            {
                sAY = Request.Params["AY"].Trim();
            }
            if (Request.Params["TType"] != null && Request.Params["TType"].Trim() != "")
            {
                sTType = Request.Params["TType"].Trim();
            }
            if (Request.Params["MSG1"] != null && Request.Params["MSG1"].Trim() != "")
            {
                sMsg1 = Request.Params["MSG1"].Trim();
            }
            
            if (Request.Params["SCode"] != null && Request.Params["SCode"].Trim() != "")
            {
                sAck1 = Request.Params["SCode"].Trim();
            }

            // Leftovers from an earlier run under Cc, FP or Code wipe the whole session, so no
            // stale cookie container or file path mixes with the values stored below.
            if (Session["Cc"] != null || Session["FP"] != null || Session["Code"] != null)
            {
                Session.RemoveAll();
            }

            // U, P and D must all be present; otherwise the else branch reports missing login
            // information.
            if (sUID != null && sPWD != null && sDOB != null)
            {   
                // AY, SCode and TType are required for every task type. Without them the page
                // stops with the generic invalid-URL message.
                if (sAY == null || sAck1 == null || sTType == null)
                {
                    ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                    return;
                }

                // Response.Redirect with its default endResponse ends the request here, so nothing
                // below runs on an SCode mismatch.
                if (sAck1.Trim() != sSCode.Trim())
                {
                    Response.Redirect("Error.htm");
                }
                
                // Only the length is checked: the DOB must be exactly 10 characters, and its
                // format is not parsed.
                if (sDOB.Length != 10)
                {
                    ShowOutput("<center><b><span class=\"clsRed\">Invalid Date Of Birth</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                    return;
                }


                // The task type round-trips in this hidden field, and every branch of
                // btnLoad_Click is chosen from it.
                hdnTType.Value = sTType.Trim();

                // AddCA and DisCA need MN and FN instead of a file path. They are stored for the
                // later redirect, which carries them in its query string.
                if (sTType == "AddCA" || sTType == "DisCA")
                {
                    string sMemNo = null, sFname = null;

                    if (Request.Params["MN"] != null && Request.Params["MN"].Trim() != "")
                    {
                        sMemNo = Request.Params["MN"].Trim();
                    }
                    if (Request.Params["FN"] != null && Request.Params["FN"].Trim() != "")
                    {
                        sFname = Request.Params["FN"].Trim();
                    }

                    if (sMemNo == null || sFname == null)
                    {
                        ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                        return;
                    }
                    
                    // The MN value must be exactly 6 characters; its content is not checked.
                    if (sMemNo.Length != 6)
                    {
                        ShowOutput("<center><b><span class=\"clsRed\">Invalid Membership Number</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                        return;
                    }

                    Session["MemberShipNo"] = sMemNo;
                    Session["Fornname"] = sFname;
                }
                else if (sTType == "ITRV"
                    || sTType == "26AS"
                    || sTType == "CALoginList"
                    || sTType == "CAList"
                    || sTType == "ReqList"
                    || sTType == "eFile"
                    || sTType == "eFile_Com"
                    || sTType == "TDSUpl"
                )
                {
                    // Every task in this group needs FP. Its meaning differs by type: an XML path
                    // for eFile and eFile_Com, a ZIP path for TDSUpl, and for the others it is
                    // just carried through Session.
                    if (Request.Params["FP"] != null && Request.Params["FP"].Trim() != "")
                    {
                        sFP = Request.Params["FP"].Trim();
                    }

                    if (sFP == null)
                    {
                        ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                        return;
                    }

                    if (sTType == "eFile")
                    {
                        string sFType = null, sAudit_44AB = null, sDSC = null;
                        
                        if (Request.Params["FType"] != null && Request.Params["FType"].Trim() != "")
                        {
                            sFType = Request.Params["FType"].Trim();
                        }
                        if (Request.Params["Audit_44AB"] != null && Request.Params["Audit_44AB"].Trim() != "")
                        {
                            sAudit_44AB = Request.Params["Audit_44AB"].Trim();
                        }
                        if (Request.Params["DSC"] != null && Request.Params["DSC"].Trim() != "")
                        {
                            sDSC = Request.Params["DSC"].Trim();
                        }
                        
                        // eFile needs FType, Audit_44AB and DSC. Both flags must be exactly "Y" or
                        // "N", case-sensitive, so "y" is rejected.
                        if (sFType == null || sAudit_44AB == null || sDSC == null)
                        {
                            ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                            return;
                        }

                        if (sAudit_44AB != "Y" && sAudit_44AB != "N")
                        {
                            ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                            return;
                        }

                        if (sDSC != "Y" && sDSC != "N")
                        {
                            ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                            return;
                        }

                        // The XML is checked inline rather than through FileCheck. The extension
                        // test upper-cases first, so ".xml" and ".XML" both pass.
                        System.IO.FileInfo xmlFile = new System.IO.FileInfo(sFP);
                        if (!xmlFile.Exists)
                        {
                            ShowOutput("<center><b><span class=\"clsRed\">Xml File Not Exists ....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                            return;
                        }

                        if (xmlFile.Extension.ToUpper() != ".XML")
                        {
                            ShowOutput("<center><b><span class=\"clsRed\">Invalid File .....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                            return;
                        }
                        
                        // Underscores in MSG1 become spaces. btnLoad_Click later shows this text,
                        // HTML-encoded, in lblS_MSG.
                        hdnMsg1.Value = sMsg1.Trim().Replace("_", " ");

                        // The three values are packed with "~" (for example FORM1~Y~N) under one
                        // key. btnLoad_Click reads that key back and stores it again after login.
                        Session["EfileOtherDetails"] = sFType + "~" + sAudit_44AB + "~" + sDSC;
                    }
                    else if (sTType == "eFile_Com")
                    {
                        string sFType = null, sASE_P = null, sCA_P = null, sFPpdf1 = null, sFPpdf2 = null, sFPpdf3 = null, sFPpdf4 = null;
                        
                        if (Request.Params["FType"] != null && Request.Params["FType"].Trim() != "")
                        {
                            sFType = Request.Params["FType"].Trim();
                        }
                        if (Request.Params["ASE_P"] != null && Request.Params["ASE_P"].Trim() != "")
                        {
                            sASE_P = Request.Params["ASE_P"].Trim();
                        }
                        if (Request.Params["CA_P"] != null && Request.Params["CA_P"].Trim() != "")
                        {
                            sCA_P = Request.Params["CA_P"].Trim();
                        }
                        if (Request.Params["FP_pdf1"] != null && Request.Params["FP_pdf1"].Trim() != "")
                        {
                            sFPpdf1 = Request.Params["FP_pdf1"].Trim();
                        }
                        if (Request.Params["FP_pdf2"] != null && Request.Params["FP_pdf2"].Trim() != "")
                        {
                            sFPpdf2 = Request.Params["FP_pdf2"].Trim();
                        }
                        if (Request.Params["FP_pdf3"] != null && Request.Params["FP_pdf3"].Trim() != "")
                        {
                            sFPpdf3 = Request.Params["FP_pdf3"].Trim();
                        }
                        if (Request.Params["FP_pdf4"] != null && Request.Params["FP_pdf4"].Trim() != "")
                        {
                            sFPpdf4 = Request.Params["FP_pdf4"].Trim();
                        }

                        // FType, ASE_P, CA_P and the first two PDFs are required, while FP_pdf3
                        // and FP_pdf4 are optional.
                        if (sFType == null || sASE_P == null || sCA_P == null || sFPpdf1 == null || sFPpdf2 == null)
                        {
                            ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                            return;
                        }

                        // Only the exact strings FORM3CA and FORM3CB are accepted.
                        if (sFType != "FORM3CA" && sFType != "FORM3CB")
                        {
                            ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                            return;
                        }

                        // FileCheck writes its own message into dvResult, so the caller only has
                        // to return.
                        if (FileCheck(sFP, "XML", "XML") == "Error")
                        {
                            return;
                        }

                        if (FileCheck(sFPpdf1, "PDF", "Balance Sheet Pdf") == "Error")
                        {
                            return;
                        }

                        if (FileCheck(sFPpdf2, "PDF", "Profit Loss Pdf") == "Error")
                        {
                            return;
                        }

                        // The optional PDFs are checked only when they were supplied.
                        if (sFPpdf3 != null && FileCheck(sFPpdf3, "PDF", "Cost Audit Pdf") == "Error")
                        {
                            return;
                        }

                        if (sFPpdf4 != null && FileCheck(sFPpdf4, "PDF", "Excise Audit and/Or other Report Pdf") == "Error")
                        {
                            return;
                        }

                        // All paths go into one "##"-joined string stored under FP. A null
                        // optional path concatenates as empty, so a.xml, b.pdf and c.pdf with no
                        // third or fourth PDF give "a.xml##b.pdf##c.pdf####". Any code splitting
                        // this string must allow for empty trailing parts.
                        sFP = sFP + "##" + sFPpdf1 + "##" + sFPpdf2 + "##" + sFPpdf3 + "##" + sFPpdf4;
                        
                        hdnMsg1.Value = sMsg1.Trim().Replace("_", " ");
                        
                        // The company e-file details use their own session key,
                        // Efile_Com_OtherDetails, not the one eFile and TDSUpl share.
                        Session["Efile_Com_OtherDetails"] = sFType + "~" + sASE_P + "~" + sCA_P;
                    }
                    else if (sTType == "TDSUpl")
                    {
                        string sFType = null, sQtr = null, sDeductPan = null;

                        if (Request.Params["FType"] != null && Request.Params["FType"].Trim() != "")
                        {
                            sFType = Request.Params["FType"].Trim();
                        }
                        if (Request.Params["Qtr"] != null && Request.Params["Qtr"].Trim() != "")
                        {
                            sQtr = Request.Params["Qtr"].Trim();
                        }
                        if (Request.Params["DPan"] != null && Request.Params["DPan"].Trim() != "")
                        {
                            sDeductPan = Request.Params["DPan"].Trim();
                        }

                        if (sFType == null || sQtr == null || sDeductPan == null)
                        {
                            ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                            return;
                        }

                        // DPan must be 10 characters after trimming. Like the other fields, its
                        // content is not validated.
                        if (sDeductPan.Trim().Length != 10)
                        {
                            ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                            return;
                        }

                        // For TDSUpl the FP path must be an existing file with a .zip extension.
                        if (FileCheck(sFP, "ZIP", "ZIP") == "Error")
                        {
                            return;
                        }

                        // TDSUpl reuses the EfileOtherDetails key, holding FType~Qtr~DPan.
                        // btnLoad_Click treats eFile and TDSUpl alike when it reads this key back.
                        Session["EfileOtherDetails"] = sFType + "~" + sQtr + "~" + sDeductPan;
                    }

                    // FP is stored for every type in this group, including the combined "##"
                    // string for eFile_Com.
                    Session["FP"] = sFP;
                }

                // The credentials and assessment year are stored for every accepted task type. The
                // login phase refuses to run without them.
                Session["Uid"] = sUID;
                Session["Pwd"] = sPWD;
                Session["DOB"] = sDOB;
                Session["AssYr"] = sAY;
            }
            else
            {
                ShowOutput("<center><b><span class=\"clsRed\">Missing Login Information....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                return;
            }

            // Reached only when every check passed. The registered Init(1) call is the client-side
            // start of the btnLoad_Click phases.
            spnInfo.InnerHtml = "Please do not Refresh Or Go Back <br/>Processing Please Wait...............";
            Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "Init(1);", true);
        }
    }
    /// <summary>
    /// Runs one of three phases selected by hdn1. Empty fetches the login page and a captcha. "2"
    /// fetches a new captcha with the saved cookies and referer. Any other value submits the login
    /// with the Session values from Page_Load and the first phase, and hdn1's value is passed on to
    /// ITaxLogin. Each phase either shows a message in dvResult or hands control on, ending in a
    /// redirect after a login.
    /// </summary>
    protected void btnLoad_Click(object sender, EventArgs e)
    {
        string sResponse = null, RequestId = null, loginPostUrl = null, strReferer = null, sErr = null, sLoginJsp = null;
        string sUID = null, sPWD = null, sDOB = null, sMemNo = null, sFornName = null, sAssYr = null, sAckNo = null, sFP = null;
        string sOtherDetails = null;
        // The IMG folder passed to setCapcha in both captcha phases.
        string ImagePath = Server.MapPath("~/IMG/");
        string sNextPage = null;
        string sCode = null, sSCode = null;
        double res = 0;


        // These ServicePointManager settings are process-wide, so they affect every outgoing HTTP
        // call in the app domain, not just this page's. They turn off the Expect: 100-continue
        // header and select TLS 1.2.
        System.Net.ServicePointManager.Expect100Continue = false;
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
        // The static delegate is created once and then added to the global validation callback.
        if (RemoteCertValCallBack == null)
        {
            RemoteCertValCallBack = ValidateServerCertificate;
        }
        System.Net.ServicePointManager.ServerCertificateValidationCallback += RemoteCertValCallBack;

        if (hdn1.Value == "")
        {

            try
            {
                // The CA tasks and TDSUpl use the bare login URL with an empty next page, while
                // ITRV, 26AS and the two e-file types add a nextPage value. A task type outside
                // these lists leaves loginPostUrl null.
                if (hdnTType.Value == "AddCA" || hdnTType.Value == "CALoginList" || hdnTType.Value == "DisCA" || hdnTType.Value == "CAList" || hdnTType.Value == "ReqList" || hdnTType.Value == "TDSUpl")
                {
                    sNextPage = "";
                    loginPostUrl = "https://incometaxindiaefiling.gov.in/e-Filing/UserLogin/LoginHome.html";
                }
                else if (hdnTType.Value == "ITRV")
                {
                    sNextPage = "myReturn";
                    loginPostUrl = "https://incometaxindiaefiling.gov.in/e-Filing/UserLogin/LoginHome.html?nextPage=" + sNextPage.Trim();
                }
                else if (hdnTType.Value == "26AS")
                {
                    sNextPage = "taxCred";
                    loginPostUrl = "https://incometaxindiaefiling.gov.in/e-Filing/UserLogin/LoginHome.html?nextPage=" + sNextPage.Trim();
                }
                else if (hdnTType.Value == "eFile" || hdnTType.Value == "eFile_Com")
                {
                    sNextPage = "efile";
                    loginPostUrl = "https://incometaxindiaefiling.gov.in/e-Filing/UserLogin/LoginHome.html?nextPage=" + sNextPage.Trim();
                }

                strReferer = "https://incometaxindiaefiling.gov.in";
                // The login page is fetched with GET using ccCookie, so any cookies the portal
                // sets land in the container saved below. The post target and the Login_requestId
                // field are taken from that response for the login phase.
                sResponse = ObjM.GetWebResponseString(loginPostUrl, strReferer, "GET", "text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8", ccCookie, null, null);
                sLoginJsp = ObjM.getposturl(sResponse);
                RequestId = ObjM.GetFieldValue(sResponse, "Login_requestId", false, true);

            }
            catch (System.Exception)
            {
                // hdnAttempt must hold an integer. While it is 5 or less, the page re-registers
                // Init with the current attempt number so the client can retry, and only a higher
                // count gives up with the URL error.
                if (Convert.ToInt32(hdnAttempt.Value) <= 5)
                {
                    spnInfo.InnerHtml = "Reconnecting " + hdnAttempt.Value + " times.<br/>Please do not Refresh Or Go Back <br/>Processing Please Wait...............";
                    Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "Init(" + hdnAttempt.Value + ");", true);
                    return;
                }
                else
                {
                    ShowOutput("<center><b><span class=\"clsRed\">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                    spnInfo.InnerText = "";
                    return;
                }
            }

            // The login URL becomes the referer for the captcha fetch and, through Session, for
            // the login itself.
            strReferer = loginPostUrl;
            // Saving the container here lets the refresh and login postbacks reuse the cookies
            // collected by the GET above.
            Session["Cc"] = ccCookie;

            // Any reply other than "OK" is shown verbatim as the error and stops the flow.
            sErr = ObjM.setCapcha(strReferer, ccCookie, ImagePath);
            if (sErr != "OK")
            {
                ShowOutput("<center><b><span class=\"clsRed\">" + sErr + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                spnInfo.InnerText = "";
                return;
            }

            spnInfo.InnerText = "";

            // The text is HTML-encoded before display because it comes straight from the MSG1
            // query parameter.
            lblS_MSG.Text = HttpUtility.HtmlEncode(hdnMsg1.Value);
            Panel1.Visible = true;

            // These four values, plus Uid, Pwd, DOB and AssYr from Page_Load, are what the login
            // phase needs. RequestId is trimmed here, so a missing field in the login page would
            // throw at this point.
            Session["referURL"] = strReferer.Trim();
            Session["Reqid"] = RequestId.Trim();
            Session["m1"] = sLoginJsp;
            Session["nxtpage"] = sNextPage;
        }
        else
        {
            if (hdn1.Value == "2") //Refresh  
            {
                // A refresh needs referURL and Cc from the first phase. The casts and ToString
                // assume both are still in Session.
                strReferer = Session["referURL"].ToString();
                CookieContainer ccSession = (CookieContainer)Session["Cc"];

                Session["Cc"] = null;
                Session["Cc"] = ccSession;

                // The new captcha is requested with the same cookie container, so the portal
                // session does not change between captchas.
                sErr = ObjM.setCapcha(strReferer, ccSession, ImagePath);
                if (sErr != "OK")
                {
                    ShowOutput("<center><b><span class=\"clsRed\">" + sErr + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                    spnInfo.InnerText = "";
                    return;
                }
                // Only the new captcha is fetched; the refresh ends here without touching the
                // login values.
                Response.Flush();
                return;
            }

            // Six keys are tested before reading. Because they are all removed further down, a
            // second login postback in the same session lands in the Session Expired branch.
            if (Session["Uid"] != null && Session["Pwd"] != null && Session["DOB"] != null && Session["AssYr"] != null && Session["referURL"] != null && Session["Reqid"] != null)
            {
                sUID = Session["Uid"].ToString();
                sPWD = Session["Pwd"].ToString();
                sDOB = Session["DOB"].ToString();
                sAssYr = Session["AssYr"].ToString();
                strReferer = Session["referURL"].ToString();
                RequestId = Session["Reqid"].ToString();
                sLoginJsp = Session["m1"].ToString();
                sNextPage = Session["nxtpage"].ToString();

                // Each session value is read and then removed, so it can be used only once. The
                // per-type values the target page needs are stored again after a login is
                // accepted.
                if (hdnTType.Value == "AddCA" || hdnTType.Value == "DisCA")
                {
                    sMemNo = Session["MemberShipNo"].ToString();
                    sFornName = Session["Fornname"].ToString();

                    Session.Remove("MemberShipNo");
                    Session.Remove("Fornname");
                }
                else if (hdnTType.Value == "ITRV"
                    || hdnTType.Value == "26AS"
                    || hdnTType.Value == "CALoginList"
                    || hdnTType.Value == "CAList"
                    || hdnTType.Value == "ReqList"
                    || hdnTType.Value == "eFile"
                    || hdnTType.Value == "eFile_Com"
                    || hdnTType.Value == "TDSUpl"
                )
                {
                    sFP = Session["FP"].ToString();

                    Session.Remove("FP");

                    // eFile and TDSUpl share one details key and eFile_Com has its own, matching
                    // how Page_Load stored them.
                    if (hdnTType.Value == "eFile" || hdnTType.Value == "TDSUpl")
                    {
                        sOtherDetails = Session["EfileOtherDetails"].ToString();
                        Session.Remove("EfileOtherDetails");
                    }
                    else if (hdnTType.Value == "eFile_Com")
                    {
                        sOtherDetails = Session["Efile_Com_OtherDetails"].ToString();
                        Session.Remove("Efile_Com_OtherDetails");
                    }
                }

                Session.Remove("Uid");
                Session.Remove("Pwd");
                Session.Remove("DOB");
                Session.Remove("AssYr");
                Session.Remove("referURL");
                Session.Remove("Reqid");
                Session.Remove("m1");
                Session.Remove("nxtpage");
            }
            else
            {
                ShowOutput("<center><b><span class=\"clsRed\">Session Expired! Please login again.... </span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                spnInfo.InnerText = "";
                return;
            }

            // The container is removed before the login and stored back only on success. After a
            // portal error it is gone and the user has to start again.
            if (Session["Cc"] != null)
            {
                CookieContainer ccSession = (CookieContainer)Session["Cc"];
                Session.Remove("Cc");

                try
                {
                    // The portal login uses the saved cookies, referer, request id, post target
                    // and next page. The hdn1 value and the task type are passed along unchanged.
                    sResponse = ObjM.ITaxLogin(strReferer, ccSession, RequestId, sNextPage, sUID.Trim(), sPWD.Trim(), sDOB.Trim(), sAssYr.Trim(), hdn1.Value, sLoginJsp, hdnTType.Value);

                    // "Error:" anywhere in the reply marks a failure. Every occurrence of the
                    // marker is stripped and the rest is shown as the message.
                    if (sResponse.Contains("Error:"))
                    {
                        sErr = sResponse.Replace("Error:", "");
                        ShowOutput("<center><b><span class=\"clsRed\">" + sErr + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                        spnInfo.InnerText = "";
                        return;
                    }

                    // A successful reply is "#"-separated. For example, "C1#R1#A1" gives code C1,
                    // referer R1 and acknowledgement A1. With only two parts sAckNo stays null,
                    // and for ITRV the reply needs the third part.
                    if (sResponse.Contains("#"))
                    {
                        string[] sResponse_Arr = Regex.Split(sResponse, "#");
                        sCode = sResponse_Arr[0].Trim();
                        strReferer = sResponse_Arr[1].Trim();
                        if (sResponse_Arr.Length == 3)
                        {
                            sAckNo = sResponse_Arr[2].Trim();
                        }
                    }

                    // Each task type puts back only the values its target page is given through
                    // Session. AddCA and DisCA put back nothing here and pass their values in the
                    // redirect query string instead.
                    if (hdnTType.Value == "ITRV")
                    {
                        Session["AckNo"] = sAckNo.Trim();
                        Session["FP"] = sFP.Trim();
                        Session["DOB"] = sDOB.Trim();
                    }
                    else if (hdnTType.Value == "26AS")
                    {
                        Session["FP"] = sFP.Trim();
                        Session["DOB"] = sDOB.Trim();
                    }
                    else if (hdnTType.Value == "CALoginList" || hdnTType.Value == "CAList" || hdnTType.Value == "ReqList")
                    {
                        Session["FP"] = sFP.Trim();
                    }
                    else if (hdnTType.Value == "eFile" || hdnTType.Value == "TDSUpl")
                    {
                        Session["FP"] = sFP.Trim();
                        Session["DOB"] = sDOB.Trim();
                        Session["Code"] = sCode.Trim();
                        Session["EfileOtherDetails"] = sOtherDetails.Trim();
                    }
                    else if (hdnTType.Value == "eFile_Com")
                    {
                        Session["FP"] = sFP.Trim();
                        Session["Code"] = sCode.Trim();
                        Session["Efile_Com_OtherDetails"] = sOtherDetails.Trim();
                    }

                    // The referer from the login reply and the same cookie container are kept for
                    // the target page after the redirect.
                    Session["referURL"] = strReferer.Trim();
                    Session["Cc"] = ccSession;

                }
                catch (System.Exception)
                {
                    ShowOutput("<center><b><span class=\"clsRed\">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                    spnInfo.InnerText = "";
                    return;
                }

                // The redirects sit outside the try above. Response.Redirect aborts the thread,
                // and inside the try that generic catch would also run and write its URL error.
                if (hdnTType.Value == "AddCA")
                {
                    // Each target gets an SCode from the same time string as Page_Load, but with
                    // its own multiplier, here 43.67. Only the pages given Code in the URL receive
                    // the code from the login reply.
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 43.67;
                    sSCode = res.ToString();
                    Response.Redirect("ItaxAddCA.aspx?U=" + sUID.Trim() + "&MN=" + sMemNo.Trim() + "&FN=" + sFornName.Trim() + "&AY=" + sAssYr.Trim() + "&Code=" + sCode.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }               
                else if (hdnTType.Value == "DisCA")
                {
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 81.64;
                    sSCode = res.ToString();
                    Response.Redirect("CADisEngage.aspx?U=" + sUID.Trim() + "&MN=" + sMemNo.Trim() + "&FN=" + sFornName.Trim() + "&AY=" + sAssYr.Trim() + "&Code=" + sCode.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }
                else if (hdnTType.Value == "ITRV")
                {
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 93.57;
                    sSCode = res.ToString();
                    Response.Redirect("getack.aspx?U=" + sUID.Trim() + "&AY=" + sAssYr.Trim() + "&Code=" + sCode.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }
                else if (hdnTType.Value == "26AS")
                {
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 32.17;
                    sSCode = res.ToString();
                    Response.Redirect("get26as.aspx?U=" + sUID.Trim() + "&AY=" + sAssYr.Trim() + "&Code=" + sCode.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }
                else if (hdnTType.Value == "eFile")
                {
                    // The e-file and TDS targets get no Code in the URL, since for those types it
                    // travels in Session["Code"] or not at all.
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 120.49;
                    sSCode = res.ToString();
                    Response.Redirect("itax_eFiling.aspx?U=" + sUID.Trim() + "&AY=" + sAssYr.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }
                else if (hdnTType.Value == "eFile_Com")
                {
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 160.49;
                    sSCode = res.ToString();
                    Response.Redirect("itax_eFiling_Com.aspx?U=" + sUID.Trim() + "&AY=" + sAssYr.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }
                else if (hdnTType.Value == "CALoginList")
                {
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 58.33;
                    sSCode = res.ToString();
                    Response.Redirect("CALoginList.aspx?U=" + sUID.Trim() + "&Code=" + sCode.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }
                else if (hdnTType.Value == "CAList")
                {
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 78.37;
                    sSCode = res.ToString();
                    Response.Redirect("CAList.aspx?U=" + sUID.Trim() + "&Code=" + sCode.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }
                else if (hdnTType.Value == "ReqList")
                {
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 88.97;
                    sSCode = res.ToString();
                    Response.Redirect("CARequestList.aspx?U=" + sUID.Trim() + "&Code=" + sCode.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }
                else if (hdnTType.Value == "TDSUpl")
                {
                    res = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 212.91;
                    sSCode = res.ToString();
                    Response.Redirect("TDS_Upload.aspx?U=" + sUID.Trim() + "&AY=" + sAssYr.Trim() + "&SCode=" + sSCode.Trim());
                    return;
                }
            }
            else
            {
                ShowOutput("<center><b><span class=\"clsRed\">Session Expired! Please login again.... </span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                spnInfo.InnerText = "";
                return;
            }
        }
    }


    /// <summary>
    /// Accepts a server certificate only when SslPolicyErrors is None, meaning the standard chain,
    /// name and availability checks all passed.
    /// </summary>
    private static bool ValidateServerCertificate(object sender, System.Security.Cryptography.X509Certificates.X509Certificate certificate, System.Security.Cryptography.X509Certificates.X509Chain chain, System.Net.Security.SslPolicyErrors sslPolicyErrors)
    {
        return sslPolicyErrors == System.Net.Security.SslPolicyErrors.None;
    }

    /// <summary>
    /// Replaces the whole result area. A later call overwrites an earlier message, so only the last
    /// one shown stays visible.
    /// </summary>
    private void ShowOutput(string sOutput)
    {
        dvResult.InnerHtml = sOutput;
    }

    /// <summary>
    /// Checks that FP names an existing file whose extension, compared case-insensitively, matches
    /// FType. "XML" and "ZIP" are tested directly and any other FType means PDF. The function
    /// returns "OK" or "Error", and it writes its own message with FLabel into dvResult. Both
    /// checks always run, so a missing file with the wrong extension ends up showing the "Invalid
    /// ... File !" text, because ShowOutput replaces the earlier message.
    /// </summary>
    private string FileCheck(string FP, string FType, string FLabel)
    {
        string sFileError = "OK";

        System.IO.FileInfo file = new System.IO.FileInfo(FP);
        if (!file.Exists)
        {
            ShowOutput("<center><b><span class=\"clsRed\">" + FLabel + " File Not Exists !</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            sFileError = "Error";
        }

        if (FType == "XML")
        {
            if (file.Extension.ToUpper() != ".XML")
            {
                ShowOutput("<center><b><span class=\"clsRed\">Invalid " + FLabel + " File !</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                sFileError = "Error";
            }
        }
        else if (FType == "ZIP")
        {
            if (file.Extension.ToUpper() != ".ZIP")
            {
                ShowOutput("<center><b><span class=\"clsRed\">Invalid " + FLabel + " File !</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                sFileError = "Error";
            }
        }
        else
        {
            if (file.Extension.ToUpper() != ".PDF")
            {
                ShowOutput("<center><b><span class=\"clsRed\">Invalid " + FLabel + " File !</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                sFileError = "Error";
            }
        }

        return sFileError;
    }
}
