using System;
using System.Diagnostics;
using System.Net;
using System.Web;
using System.Text.RegularExpressions;
using SolviNo;

namespace MDATDS
{
    /// <summary>
    /// The TRACES portal helper of the pages: Mastvat1's requests and HTML reading, plus the TRACES
    /// login, its captcha and the readers the pages use on TRACES replies.
    /// </summary>
    public class TRACESTDS : Mastvat1
    {
        private const string LoginPage = "https://www.tdscpc.gov.in/app/login.xhtml";
        private const string Accept = "image/gif, image/jpeg, image/pjpeg, application/xaml+xml, text/html,application/xhtml+xml,application/xml, */*";

        /// <summary>"OK" when the internet can be reached, else the message the pages show.</summary>
        public string ChkInternet()
        {
            try
            {
                GetWebResponse("http://www.google.com", null, "GET", null, null, null, null).Close();
                return "OK";
            }
            catch (Exception)
            {
                return "You are not Connected to Internet.Please check your Internet Connection to use Online Activities...";
            }
        }

        /// <summary>
        /// The maker's check of the product's validity date for the named page: "false" stops the
        /// page. The validity date is the maker's and is not shipped, so the check answers "false".
        /// </summary>
        public string DateEncrpt(string sPage)
        {
            return "false";
        }

        /// <summary>The maker's check of the product's code for the named page: "false" stops the page, as DateEncrpt.</summary>
        public string TCode(string sPage)
        {
            return "false";
        }

        /// <summary>GetWebResponse without following redirects: a redirect comes back with its Location header.</summary>
        public HttpWebResponse GetWebRespStopRedirection(string Url, string Referer, string Method, string Accept, CookieContainer ccCookie, string ContentType, string PostData)
        {
            FollowRedirects = false;
            try
            {
                return GetWebResponse(Url, Referer, Method, Accept, ccCookie, ContentType, PostData);
            }
            finally
            {
                FollowRedirects = true;
            }
        }

        /// <summary>The whole div with this id, inner divs included; an empty string when there is none.</summary>
        public string getDIVFvalue(string sPageHtml, string sDivId)
        {
            int iBegin = sPageHtml.IndexOf("id=\"" + sDivId + "\"");
            if (iBegin < 0) return string.Empty;
            iBegin = sPageHtml.LastIndexOf("<div", iBegin, StringComparison.OrdinalIgnoreCase);
            if (iBegin < 0) return string.Empty;
            int iDepth = 0;
            foreach (Match m in new Regex("<(/?)div", RegexOptions.IgnoreCase).Matches(sPageHtml, iBegin))
            {
                iDepth += m.Groups[1].Value == "/" ? -1 : 1;
                if (iDepth == 0)
                    return sPageHtml.Substring(iBegin, sPageHtml.IndexOf('>', m.Index) + 1 - iBegin);
            }
            return sPageHtml.Substring(iBegin);
        }

        /// <summary>The text of the span with this class (the portal's error message); empty when there is none.</summary>
        public string getSpanError(string sPageHtml, string sClass)
        {
            return TextByClass(sPageHtml, "span", sClass);
        }

        /// <summary>The value of the chosen option of the select with this id (the first when none is chosen).</summary>
        public string getOptionValue(string sPageHtml, string sSelectId)
        {
            Match select = Regex.Match(sPageHtml, "<select[^>]*id=\"" + Regex.Escape(sSelectId) + "\"[^>]*>(.*?)</select>", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (!select.Success) return string.Empty;
            MatchCollection options = Regex.Matches(select.Groups[1].Value, "<option([^>]*)value=\"([^\"]*)\"([^>]*)>", RegexOptions.IgnoreCase);
            foreach (Match option in options)
                if ((option.Groups[1].Value + option.Groups[3].Value).Contains("selected"))
                    return option.Groups[2].Value;
            return options.Count > 0 ? options[0].Groups[2].Value : string.Empty;
        }

        /// <summary>
        /// Fetches the login captcha (a new one when sUrlQuery, the page's query for it, is given)
        /// into sPath\tt.png, in the session of ccCookie. "OK", or the error.
        /// </summary>
        public string setCapcha(CookieContainer ccCookie, string sUrlQuery, string sPath)
        {
            string sUrl = "https://www.tdscpc.gov.in/app/srv/GetCaptchaImg" + (string.IsNullOrEmpty(sUrlQuery) ? "" : "?" + sUrlQuery);
            return SaveCaptcha(sUrl, LoginPage, Accept, ccCookie, sPath);
        }

        /// <summary>Logs in to TRACES in the session of ccCookie: "OK", or "Error:" and the portal's message.</summary>
        public string TracesLogin(string sUserId, string sPassword, string sTan, string sCaptcha, CookieContainer ccCookie)
        {
            string sPostString = "username=" + HttpUtility.UrlEncode(sUserId)
                + "&j_username=" + HttpUtility.UrlEncode(sUserId + "^" + sTan)
                + "&j_password=" + HttpUtility.UrlEncode(sPassword)
                + "&j_tanPan=" + HttpUtility.UrlEncode(sTan)
                + "&j_captcha=" + HttpUtility.UrlEncode(sCaptcha)
                + "&clickLogin=Go";
            string sPageHtml = GetWebResponseString("https://www.tdscpc.gov.in/app/j_security_check", LoginPage, "POST", Accept, ccCookie, "application/x-www-form-urlencoded", sPostString);
            if (sPageHtml.Contains("loginForm"))
                return "Error:" + getSpanError(sPageHtml, "err_Summary");
            return "OK";
        }

        /// <summary>
        /// Opens the TRACES login page in the browser for the user, password and TAN in sArrVal. The
        /// browser is driven through the driver in sDriverPath on the desktop; here the page is only
        /// opened, with the user and TAN. "OK", or the error.
        /// </summary>
        public string TDS_DirectLogin(string sDriverPath, string[] sArrVal, string sKey, string sCode)
        {
            try
            {
                Process.Start(PortalAddress.Resolve(LoginPage + "?username=" + Uri.EscapeDataString(sArrVal[0]) + "&tan=" + Uri.EscapeDataString(sArrVal[2])));
                return "OK";
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }
    }
}
