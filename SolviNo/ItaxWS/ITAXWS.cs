using System;
using System.Collections.Specialized;
using System.IO;
using System.Net;
using System.Text;
using System.Web;
using SolviNo;

namespace ItaxWS
{
    /// <summary>
    /// The e-filing portal helper of the pages: Mastvat1's requests and HTML reading, plus the
    /// e-filing login, its captcha, the TDS return upload and the readers of its replies.
    /// </summary>
    public class ITAXWS : Mastvat1
    {
        private const string Portal = "https://incometaxindiaefiling.gov.in";
        private const string Accept = "text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8";

        /// <summary>Fetches the login captcha into sPath\tt.png, in the session of ccCookie. "OK", or the error.</summary>
        public string setCapcha(string sReferer, CookieContainer ccCookie, string sPath)
        {
            return SaveCaptcha(Portal + "/e-Filing/CreateCaptcha.do", sReferer, "image/png,image/*;q=0.8,*/*;q=0.5", ccCookie, sPath);
        }

        /// <summary>
        /// Logs in with the login page's form (action sLoginJsp, request id sRequestId) and goes on
        /// to sNextPage. "Error:" and the portal's message, or the logged-in page's request id,
        /// "#", the page's address, and for the returns page "#" and the latest acknowledgement.
        /// </summary>
        public string ITaxLogin(string sReferer, CookieContainer ccCookie, string sRequestId, string sNextPage, string sUserId, string sPassword,
            string sDob, string sAssYr, string sCaptcha, string sLoginJsp, string sTType)
        {
            string sUrl = Portal + sLoginJsp;
            string sPostString = "requestId=" + sRequestId
                + "&nextPage=" + HttpUtility.UrlEncode(sNextPage ?? "")
                + "&userName=" + HttpUtility.UrlEncode(sUserId)
                + "&password=" + HttpUtility.UrlEncode(sPassword)
                + "&dateOfBirth=" + HttpUtility.UrlEncode(sDob)
                + "&captchaCode=" + HttpUtility.UrlEncode(sCaptcha);
            string sPageHtml;
            using (HttpWebResponse objResp = GetWebResponse(sUrl, sReferer, "POST", Accept, ccCookie, "application/x-www-form-urlencoded", sPostString))
            using (StreamReader reader = new StreamReader(objResp.GetResponseStream()))
            {
                sPageHtml = reader.ReadToEnd();
                sUrl = objResp.ResponseUri.ToString();
            }
            if (sPageHtml.Contains("id=\"Login_requestId\""))
                return "Error:" + GetDivInnTEXTByClass(sPageHtml, "error");
            string sResult = GetFieldValue(sPageHtml, "requestId", false, false) + "#" + sUrl;
            if (sNextPage == "myReturn")
                sResult += "#" + GetFieldValue(sPageHtml, "ackNo", false, false);
            return sResult;
        }

        /// <summary>Ends the portal session of the transaction sTransId at sUrl.</summary>
        public string ITaxLogOut(string sUrl, string sTransId, CookieContainer ccCookie)
        {
            try
            {
                return GetWebResponseString(Portal + "/e-Filing/UserLogout.html", sUrl, "POST", Accept, ccCookie, "application/x-www-form-urlencoded", "requestId=" + HttpUtility.UrlEncode(sTransId ?? ""));
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }

        /// <summary>The upload's transaction code on the portal's reply (its sessionId field).</summary>
        public string GETUPLOADCode(string sPageHtml)
        {
            return GetFieldValue(sPageHtml, "sessionId", false, false);
        }

        /// <summary>The text of the first div with this class; empty when there is none.</summary>
        public string GetDivInnTEXTByClass(string sPageHtml, string sClass)
        {
            return TextByClass(sPageHtml, "div", sClass);
        }

        /// <summary>
        /// Uploads the TDS return file as multipart form data: the fields of otherDetails, the
        /// transaction id, the signed statement data (sStmt: TAN, signature, key and certificate
        /// chain joined by "##@##") and the file sFullPath under the name sFileName.
        /// </summary>
        public HttpWebResponse GetWebResponseTDSFileUpload(string Url, string Referer, string Method, string Accept, CookieContainer ccCookie,
            NameValueCollection otherDetails, string sFullPath, string sFileName, string sTransId, string sStmt)
        {
            string boundary = "----" + DateTime.Now.Ticks.ToString("x");
            MemoryStream body = new MemoryStream();
            Action<string> write = s => { byte[] b = Encoding.UTF8.GetBytes(s); body.Write(b, 0, b.Length); };
            NameValueCollection fields = new NameValueCollection(otherDetails);
            fields.Add("sessionId", sTransId);
            fields.Add("stmtData", sStmt);
            foreach (string key in fields.AllKeys)
                write("--" + boundary + "\r\nContent-Disposition: form-data; name=\"" + key + "\"\r\n\r\n" + fields[key] + "\r\n");
            write("--" + boundary + "\r\nContent-Disposition: form-data; name=\"file\"; filename=\"" + sFileName + "\"\r\nContent-Type: application/octet-stream\r\n\r\n");
            byte[] file = File.ReadAllBytes(sFullPath);
            body.Write(file, 0, file.Length);
            write("\r\n--" + boundary + "--\r\n");

            reqUrl = Url;
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(Url);
                request.Method = Method;
                request.Referer = Referer;
                request.Accept = Accept;
                request.CookieContainer = ccCookie;
                request.ContentType = "multipart/form-data; boundary=" + boundary;
                request.ContentLength = body.Length;
                using (Stream stream = request.GetRequestStream())
                    body.WriteTo(stream);
                return (HttpWebResponse)request.GetResponse();
            }
            catch (Exception ex)
            {
                throw new Exception("Error Occured While Resolving Url : " + Url + Environment.NewLine + "Error Message : " + ex.Message, ex.InnerException);
            }
        }
    }
}
