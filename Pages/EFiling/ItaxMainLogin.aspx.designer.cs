public partial class ItaxMainLogin
{
    protected System.Web.UI.HtmlControls.HtmlForm form1;
    protected System.Web.UI.WebControls.HiddenField hdnTType;
    protected System.Web.UI.WebControls.HiddenField hdnAttempt;
    protected System.Web.UI.WebControls.HiddenField hdnMsg1;
    protected System.Web.UI.WebControls.HiddenField hdn1;
    protected System.Web.UI.WebControls.Button btnLoad;
    protected System.Web.UI.HtmlControls.HtmlGenericControl spnInfo;
    protected System.Web.UI.WebControls.Panel Panel1;
    protected System.Web.UI.WebControls.Label lblS_MSG;
    protected System.Web.UI.HtmlControls.HtmlGenericControl dvResult;
}
