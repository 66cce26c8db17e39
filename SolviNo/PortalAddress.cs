using System;
using System.Configuration;
using System.Net;

namespace SolviNo
{
    /// <summary>
    /// Sends the requests the pages make to the portals they name to the host set by the site's
    /// appSetting "PortalBase" (the portal stand-ins on this machine), as an HTTP proxy; a browser
    /// is sent to PortalBase + host + path, e.g. PortalBase + "www.tdscpc.gov.in/app/login.xhtml".
    /// Without the setting the portals are asked directly.
    /// </summary>
    internal class PortalAddress : IWebRequestCreate
    {
        private static readonly string[] Hosts = { "www.tdscpc.gov.in", "www.google.com", "incometaxindiaefiling.gov.in",
            "onlineservices.tin.nsdl.com", "tin.tin.nsdl.com", "www.tin-nsdl.com" };
        private static bool registered;
        private readonly string portalBase;

        private PortalAddress(string portalBase)
        {
            this.portalBase = portalBase.TrimEnd('/') + "/";
        }

        internal static void Register()
        {
            lock (Hosts)
            {
                if (registered) return;
                registered = true;
                string portalBase = ConfigurationManager.AppSettings["PortalBase"];
                if (string.IsNullOrEmpty(portalBase)) return;
                PortalAddress creator = new PortalAddress(portalBase);
                foreach (string host in Hosts)
                {
                    WebRequest.RegisterPrefix("https://" + host + "/", creator);
                    WebRequest.RegisterPrefix("http://" + host + "/", creator);
                }
            }
        }

        /// <summary>The request goes by plain HTTP through PortalBase as its proxy, so its cookies stay the portal's.</summary>
        public WebRequest Create(Uri uri)
        {
            WebRequest request = WebRequest.CreateDefault(new Uri("http://" + uri.Host + uri.PathAndQuery));
            request.Proxy = new WebProxy(portalBase);
            return request;
        }

        /// <summary>The address a portal page is asked of, for a browser that is sent to it.</summary>
        internal static string Resolve(string url)
        {
            string portalBase = ConfigurationManager.AppSettings["PortalBase"];
            Uri uri = new Uri(url);
            return string.IsNullOrEmpty(portalBase) ? url : portalBase.TrimEnd('/') + "/" + uri.Host + uri.PathAndQuery;
        }
    }
}
