/// <summary>
/// Horariospessoal class.
/// </summary>
public partial class Horariospessoal : global::System.Web.UI.Page {
    
    protected global::System.Web.UI.WebControls.CheckBox ChkDia1;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia2;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia3;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia4;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia5;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia6;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia7;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia8;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia9;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia10;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia11;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia12;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia13;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia14;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia15;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia16;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia17;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia18;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia19;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia20;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia21;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia22;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia23;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia24;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia25;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia26;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia27;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia28;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia29;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia30;
    protected global::System.Web.UI.WebControls.CheckBox ChkDia31;
}
