/*
 * Signs a caller in directly from a URL over two requests. On the first load, the page reads the
 * user name, password and TAN from the U, P and T parameters. It also requires an SCode parameter
 * that matches a value computed from the current time, then stores the three values in session and
 * has a startup script call Init(). The postback from btnLoad takes them back out of session,
 * clears the session, and passes them with a second time-derived value to TDS_DirectLogin, showing
 * any reply other than "OK" in dvResult.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Net.Mail;

public partial class TDSDirectLogin : System.Web.UI.Page
{

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            string sUserName = "";
            string sPassword = "";
            string sTan = "";

            string sCodeVal = "";
            string sNewCodeVal = "";

            if ( Request.Params["U"] != null && Request.Params["U"].Trim() != "")
            {
                sUserName = Request.Params["U"].Trim().ToUpper();
            }

            if (Request.Params["P"] != null && Request.Params["P"].Trim() != "")
            {
                sPassword = Request.Params["P"].Trim();
            }

            if (Request.Params["T"] != null && Request.Params["T"].Trim() != "")
            {
                sTan = Request.Params["T"].Trim().ToUpper();
            }

            if (Request.Params["SCode"] != null && Request.Params["SCode"].Trim() != "")
            {
                sCodeVal = Request.Params["SCode"].Trim();
            }

            // The format gives year, day of month, hour and month as ten digits, which are read as
            // a number and multiplied by 199.91; SCode must equal the default ToString of that
            // product exactly, so a given code matches only while those digits stay the same.
            double dNumer = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 199.91;

            sNewCodeVal = dNumer.ToString();


            if (sCodeVal.Trim() != sNewCodeVal.Trim())
            {
                ShowOutput("<center><b><span class=\"clsRed\">UnAuthorised Access</span></b></center>");
                return;
            }


            // Each field was left as an empty string above if its parameter was missing or blank,
            // and all three are required.
            if (sUserName.Length == 0 || sPassword.Length == 0 || sTan.Length == 0)
            {
                ShowOutput("<center><b><span class=\"clsRed\">INVALID USE OF URL....</span></b><br /><br /><input type=\"button\" value=\"Close\" onClick=\"window.close();\" /></center>");
                return;
            }


            string[] sArrVal = new string[3];
            sArrVal[0] = sUserName;
            sArrVal[1] = sPassword;
            sArrVal[2] = sTan;

            // The order user name, password, TAN is what btnLoad_Click passes on unchanged.
            Session["ArrVal"] = sArrVal;


            spnInfo.InnerHtml = "Please do not Refresh Or Go Back <br/>Processing Please Wait...............";
            Page.ClientScript.RegisterStartupScript(Page.GetType(), "jsstring", "Init();", true);

        }
    }

    protected void btnLoad_Click(object sender, EventArgs e)
    {
        // No entry means the first load never got this far in this session, or the session has
        // ended.
        if (Session["ArrVal"] == null)
        {
            ShowOutput("<center><b><span class=\"clsRed\">Session Expired!</span></b><br /></center>");
            spnInfo.InnerText = "";
            return;
        }

        try
        {
            string[] sArrVal = Session["ArrVal"] as string[];
            // The whole session is cleared before the call, so a repeated postback lands in the
            // Session Expired branch.
            Session.RemoveAll();

            // Uses the same time digits as Page_Load but a different multiplier, and the result is
            // sent to TDS_DirectLogin rather than compared here.
            double dNumer = Convert.ToDouble(DateTime.Now.ToString("yyyyddHHMM")) * 941.27;

            string sNewCodeVal = dNumer.ToString();


            string sMsg = ObjM.TDS_DirectLogin(Server.MapPath("~/CDriver"), sArrVal, "ENCRYPTION_KEY_PLACEHOLDER", sNewCodeVal);

         
            if (sMsg != "OK")
            {
                ShowOutput("<center><b><span class=\"clsRed\">" + sMsg + "</span></b><br /><br /></center>");
            }
                     
        }
        catch (Exception ex)
        {
            // Exception messages go into the page as HTML, the same way returned messages do.
            ShowOutput("<center><b><span class=\"clsRed\">" + ex.Message + "</span></b><br /><br /></center>");
        }

         spnInfo.InnerText = "";
        
    }


    private void ShowOutput(string sOutput)
    {
        dvResult.InnerHtml = sOutput;
    }

    MDATDS.TRACESTDS ObjM = new MDATDS.TRACESTDS();
}
