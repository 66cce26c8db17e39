using System;
using System.Data;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.IO;
using System.Text.RegularExpressions;
using System.Collections.Specialized;


public class TDS_Upload : System.Web.UI.Page, System.Web.SessionState.IRequiresSessionState
{

    protected System.Web.UI.WebControls.HiddenField hdn_captchaCode;
    protected System.Web.UI.WebControls.HiddenField hdnTan;
    protected System.Web.UI.WebControls.HiddenField hdnAY;
    protected System.Web.UI.WebControls.HiddenField hdnCode;
    protected System.Web.UI.WebControls.HiddenField hdnFType;
    protected System.Web.UI.WebControls.HiddenField hdnQtr;
    protected System.Web.UI.WebControls.HiddenField hdnDscPan;
    protected System.Web.UI.WebControls.HiddenField hdnFrmEVC;
    protected System.Web.UI.WebControls.Button btnLoad;
    protected System.Web.UI.HtmlControls.HtmlGenericControl spnInfo;
    protected System.Web.UI.HtmlControls.HtmlGenericControl dvDSC_Usb;
    protected System.Web.UI.WebControls.Button btnSubmit;
    protected System.Web.UI.HtmlControls.HtmlGenericControl dvMain;
    protected System.Web.UI.HtmlControls.HtmlGenericControl dvResult;
    protected System.Web.UI.HtmlControls.HtmlInputHidden hdnFPath;
    protected System.Web.UI.HtmlControls.HtmlInputHidden hdnSig;
    protected System.Web.UI.HtmlControls.HtmlInputHidden hdnEncKey;
    protected System.Web.UI.HtmlControls.HtmlInputHidden hdnCerChain;
    protected System.Web.UI.HtmlControls.HtmlForm form1;

    private ItaxWS.ITAXWS ObjM = new ItaxWS.ITAXWS();

    private CookieContainer ccCookie = null;
    private string sPostString = null;
    private static RemoteCertificateValidationCallback RemoteCertValCallBack;

    #region Declaration

    protected System.Web.Profile.DefaultProfile Profile
    {
        get { return (System.Web.Profile.DefaultProfile)this.Context.Profile; }
    }

    protected System.Web.HttpApplication ApplicationInstance
    {
        get { return this.Context.ApplicationInstance; }
    }
    #endregion

    #region "Constructor"

    /// <summary>
    /// Constructor
    /// </summary>
    public TDS_Upload()
    {
        ccCookie = new CookieContainer();
        sPostString = String.Empty;
    }

    #endregion

    #region "Event Handlers"

    /// <summary>
    /// Page_Load Event
    /// </summary>
    /// <param name="sender">sender</param>
    /// <param name="e">EventArgs</param>
    protected void Page_Load(object sender, EventArgs e)
    {
            if (!(IsPostBack))
            {
                this.Page.ClientScript.RegisterStartupScript(this.GetType(), "alert", "disableBackButton1();", true);
                dvMain.Visible = false;

                String tan = null, ay = null,tCode=null, dt1 = null;
                String sOtherDetails = "";
                // The expected SCode is this time stamp multiplied by 212.91 and printed as a
                // double. Because the format is "yyyyddHHMM", the expected value changes whenever
                // the hour, day or month changes.
                double dt = (Convert.ToDouble(System.DateTime.Now.ToString("yyyyddHHMM")) * System.Convert.ToDouble(212.91));
                dt1 = dt.ToString();

                if (Request.Params["U"] != null && Request.Params["U"].Trim() != "")
                {
                    tan = Request.Params["U"].Trim().ToUpper();
                }
                if (Request.Params["AY"] != null && Request.Params["AY"].Trim() != "")
                {
                    ay = Request.Params["AY"].Trim();
                }
                if (Request.Params["SCode"] != null && Request.Params["SCode"].Trim() != "")
                {
                    tCode = Request.Params["SCode"].Trim();
                }

                if ((tan == null) || (ay == null) || (tCode == null))
                {
                    ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                    return;
                }
                // A link whose SCode was computed in a different hour, day or month no longer
                // matches and is sent to the error page.
                if (tCode.Trim() != dt1.Trim())
                {
                    Response.Redirect("Error.htm");
                    return;
                }
                if ((Session["Code"] == null) || (Session["EfileOtherDetails"] == null) || (Session["Cc"] == null || Session["FP"] == null || Session["referURL"] == null || Session["DOB"] == null))
                {
                    ShowOutput("<center><b><span class=\"clsRed\">Session Expired! Please login again.... </span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                    spnInfo.InnerText = "";
                    return;
                }

                hdnTan.Value = tan.ToUpper().Trim();
                hdnAY.Value = ay.Trim();
                hdnCode.Value = Session["Code"].ToString().Trim();
                sOtherDetails = Session["EfileOtherDetails"].ToString().Trim();
                CookieContainer ccCookie = (CookieContainer)Session["Cc"];
                hdnFPath.Value = Session["FP"].ToString();
                String refererPage = Session["referURL"].ToString();

                // These session values are taken out once they are read, so a reload or a second
                // opening of the same link finds them gone and shows "Session Expired".
                Session.Remove("Code");
                Session.Remove("EfileOtherDetails");
                Session.Remove("Cc");
                Session.Remove("FP");
                Session.Remove("referURL");
                Session.Remove("DOB");

                #region "Check Code (Session Id)"

                if (hdnCode.Value.Length > 4)
                {
                    string[] sDetailParts;
                    // EfileOtherDetails must hold at least three '~'-separated parts: form type,
                    // quarter and DSC PAN. With fewer parts the indexing below throws.
                    sDetailParts = System.Text.RegularExpressions.Regex.Split(sOtherDetails, "~");

                    hdnFType.Value = sDetailParts[0].Trim();
                    hdnQtr.Value = sDetailParts[1].Trim();
                    hdnDscPan.Value = sDetailParts[2].Trim();

                    #region POST DATA
                    int myAY = Convert.ToInt32(hdnAY.Value.Trim());
                    // The financial year is derived from the assessment year as a six-digit code.
                    // For example, AY 201819 gives FY 201718.
                    int myFY = myAY - 101;

                    String postdata = string.Empty;

                    postdata = postdata + "requestId=" + hdnCode.Value.Trim();
                    postdata = postdata + "&dedtrTan=" + hdnTan.Value.Trim();
                    postdata += "&stmtParamater.fvuVersion=FVU+5.3";
                    postdata = postdata + "&stmtParamater.finYr=" + myFY;
                    postdata = postdata + "&stmtParamater.asstYr=" + myAY;
                    postdata = postdata + "&stmtParamater.formName=" + hdnFType.Value.Trim();
                    postdata = postdata + "&stmtParamater.period=Q" + hdnQtr.Value.Trim();
                    postdata += "&stmtParamater.uploadType=R";

                    string reqUrl = "https://incometaxindiaefiling.gov.in/e-Filing/Services/UploadTdsParamValidate.html";

                    // This call asks the portal to check the statement parameters. It reuses the
                    // portal cookies and referer saved in session by the earlier step.
                    string returnHTML = ObjM.GetWebResponseString(reqUrl, refererPage, "POST", "text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8", ccCookie, "application/x-www-form-urlencoded", postdata);
                        #endregion

                    #region "Checking HTML"

                        // The portal returns the upload form with its signature-file field only
                        // when it accepts the parameters. Any other page is treated as a failure.
                        if ((returnHTML.Contains("id=\"UploadTdsReturn\"")) && (returnHTML.Contains("id=\"UploadTdsReturn_sigFileUploadBean_file\"")))
                    {
                        // These values are stored again so that btnSubmit_Click can continue the
                        // same portal conversation on postback.
                        Session["referURL"] = reqUrl.Trim();
                        Session["Cc"] = ccCookie;
                        Session["FP"] = hdnFPath.Value.Trim();

                        hdnFrmEVC.Value = ObjM.GetFieldValue(returnHTML, "formNameEVC", false, false);
                        // hdnCode now holds the portal's sessionId instead of the request id.
                        // btnSubmit_Click sends it as the transaction id.
                        hdnCode.Value = ObjM.GetFieldValue(returnHTML, "sessionId", false, false);

                        // The applet reads hdnFPath as TAN, DSC PAN and file path joined by "##".
                        // Once the upload step starts, btnSubmit_Click takes the file path from
                        // session, not from this field.
                        hdnFPath.Value = hdnTan.Value + "##" + hdnDscPan.Value + "##" + hdnFPath.Value;
                        dvMain.Visible = true;

                        // The applet parameters name the hidden fields it fills: hdnSig, hdnEncKey
                        // and hdnCerChain. Renaming those controls means changing these values as
                        // well.
                        string strDscModule = "<table width=\"100%\" id=\"signWithDscUsb\" align=\"center\"><tbody><tr style=\"padding-top: 4px;\" align=\"center\">"
                                            + "<td><object codebase=\"http://java.sun.com/products/plugin/autodl/jinstall-1_4-windows-i586.cab#Version=1,4,0,0\" width=\"200\" height=\"40\" mayscript=\"true\" classid=\"clsid:8AD9C840-044E-11D1-B3E9-00805F499D93\">"
                                            + "<param name=\"code\" value=\"MDA_SIGN_XML\" />"
                                            + "<param name=\"archive\" value=\"ItaxApplets/USBSignerApplet.jar\" />"
                                            + "<param name=\"mayscript\" value=\"true\" />"
                                            + "<param name=\"type\" value=\"application/x-java-applet;version=1.6.0-beta2\" />"
                                            + "<param name=\"scriptable\" value=\"true\" />"
                                            + "<param name=\"FPath\" value=\"hdnFPath\" />"
                                            + "<param name=\"Sig\" value=\"hdnSig\" />"
                                            + "<param name=\"Enc_Key\" value=\"hdnEncKey\" />"
                                            + "<param name=\"Cer_Chain\" value=\"hdnCerChain\" />"
                                            + "<comment><embed type=\"application/x-java-applet;version=1.6\" code=\"MDA_SIGN_XML\" archive=\"ItaxApplets/USBSignerApplet.jar\" width=\"170\" height=\"40\" scriptable=\"true\" pluginspage=\"http://java.sun.com/products/plugin/index.html#download\" FPath=\"hdnFPath\" Sig=\"hdnSig\" Enc_Key=\"hdnEncKey\" Cer_Chain=\"hdnCerChain\"  />"
                                            + "<noembed>USBSignerApplet applet cannot be started because Java Plugin 1.6 or newer is not installed.</noembed>"
                                            + "</comment>"
                                            + "</object></td></tr>"
                                            + "</tbody></table>";

                        dvDSC_Usb.InnerHtml = strDscModule;
                        return;
                    }
                    else
                    {
                        ShowOutput("<center><b><span class=\"clsRed\">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                        spnInfo.InnerText = "";
                        return;
                    }
                    #endregion                   
                }
                else
                {
                    ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                }
                #endregion
            }
    }

    /// <summary>
    /// Btn Submit Click
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void btnSubmit_Click(object sender, EventArgs e)
    {
        string myContents = "";
        string uploadUrl = null;
        string refererPage = null;
        string transId = null;
        string fullPathFileName = null;
        string stmt = "";
        // Turning off Expect: 100-continue makes the multipart upload send its body at once,
        // without waiting for an interim server reply.
        System.Net.ServicePointManager.Expect100Continue = false;
        // Only TLS 1.0, 1.1 and 1.2 are offered for the portal connection.
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls;
        if (RemoteCertValCallBack == null)
        {
            RemoteCertValCallBack = new RemoteCertificateValidationCallback(ValidateServerCertificate);
        }
        // The callback accepts a server certificate only when there are no SSL policy errors.
        System.Net.ServicePointManager.ServerCertificateValidationCallback += RemoteCertValCallBack;
        System.Net.HttpWebResponse myResponse = null;

        // All three values stored by Page_Load must be present. Without them the portal context is
        // lost and the user must log in again.
        if (Session["Cc"] != null && Session["FP"] != null && Session["referURL"] != null)
        {
            System.Net.CookieContainer ccCookie = (System.Net.CookieContainer)Session["Cc"];
            fullPathFileName = Session["FP"].ToString();
            refererPage = Session["referURL"].ToString();

            System.IO.FileInfo myFileInfo = new System.IO.FileInfo(fullPathFileName);
            string fileName = myFileInfo.Name;

            // The values are removed before uploading, so a second submit of the same page reports
            // session expiry instead of uploading twice.
            Session.Remove("Cc");
            Session.Remove("FP");
            Session.Remove("referURL");

            transId = hdnCode.Value.Trim();

            System.Collections.Specialized.NameValueCollection otherDetails = new System.Collections.Specialized.NameValueCollection();

            otherDetails.Add("formNameEVC", hdnFrmEVC.Value.Trim());
            otherDetails.Add("aadhaarSeeded", "Y");
            otherDetails.Add("evc", "");

            uploadUrl = "https://incometaxindiaefiling.gov.in/e-Filing/Services/UploadTdsReturn.html";

            dvMain.Visible = false;

            // A certificate chain shorter than 10 characters is taken to mean the applet did not
            // read a usable certificate from the token. The upload is stopped before anything is
            // sent.
            if (hdnCerChain.Value.Length < 10)
            {
                ShowOutput("<center><b><span class=\"clsRed\">Invalid Certificate on the USB Token !</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                spnInfo.InnerText = "";
                return;
            }

            try
            {
                // The upload payload is TAN, signature, encryption key and certificate chain
                // joined by "##@##", in that order.
                stmt = hdnTan.Value.Trim() + "##@##"
                    + hdnSig.Value.Trim() + "##@##"
                    + hdnEncKey.Value.Trim() + "##@##"
                    + hdnCerChain.Value.Trim();
             
                myResponse = ObjM.GetWebResponseTDSFileUpload(uploadUrl, refererPage, "POST", "text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8", ccCookie, otherDetails, fullPathFileName, fileName, transId, stmt);
                myContents = new System.IO.StreamReader(myResponse.GetResponseStream()).ReadToEnd();
                myResponse.Close();

                // If the portal sends back the upload form again, the return was rejected. The
                // text of its "error" div is shown to the user.
                if (myContents.Contains("id=\"UploadTdsReturn\"") && myContents.Contains("id=\"formNameEVC\""))
                {
                    myContents = ObjM.GetDivInnTEXTByClass(myContents, "error");
                    myContents = "<span class=\"clsRed\">" + myContents + "</span>";
                }
                else
                {
                    // A page other than the upload form counts as success. The upload code taken
                    // from it replaces transId and is used for the logout below.
                    transId = ObjM.GETUPLOADCode(myContents);
                    myContents = "Your TDS Return has been uploaded successfully with DSC.";
                }
            ShowOutput("<center><b>" + myContents + "</b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
            }
            catch (Exception)
            {
                ShowOutput("<center><b><span class=\"clsRed\">Error Occured While Resolving Url :" + ObjM.reqUrl + "</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                spnInfo.InnerText = "";
                return;
            }

            // The logout call is given the upload URL and the transaction id from the upload
            // response.
            ObjM.ITaxLogOut(uploadUrl, transId, ccCookie);
        }
        else
        {
            ShowOutput("<center><b><span class=\"clsRed\">Session Expired! Please login again.... </span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
            spnInfo.InnerText = "";
        }
    }

    /// <summary>
    /// This returns true only when the certificate and chain passed the standard checks.
    /// </summary>
    private static bool ValidateServerCertificate(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors sslPolicyErrors)
    {
        return sslPolicyErrors == SslPolicyErrors.None;
    }
    /// <summary>
    /// Show Output In HTML
    /// </summary>
    /// <param name="sOutput">Output Data</param>
    private void ShowOutput(string sOutput)
    {
        // The HTML is inserted without encoding, so callers pass ready markup, including the Close
        // button.
        dvResult.InnerHtml = sOutput;
    }

    #endregion

}
