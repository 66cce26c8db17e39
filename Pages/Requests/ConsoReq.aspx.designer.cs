public partial class ConsoReq
{
    protected System.Web.UI.WebControls.Button btnLoad;
    protected System.Web.UI.HtmlControls.HtmlGenericControl spnInfo;
    protected System.Web.UI.HtmlControls.HtmlGenericControl dvResult;
    protected System.Web.UI.HtmlControls.HtmlForm form1;
}
