using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Data.Odbc;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using LordaVex;

public partial class relatorios_rptPontoResumoMensalEmpPagina : System.Web.UI.Page
{
    /// <summary>
    /// The controls with suffixes 49 and 50 form two parallel sets of the same report layout, each
    /// with its own header, totals, absence and overtime grids, and signature area.
    /// </summary>
    protected virtual Panel pnlNumeroEmpregado48
    {
        get { return _pnlNumeroEmpregado48; }
        set { _pnlNumeroEmpregado48 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho49
    {
        get { return _ImgCabecalho49; }
        set { _ImgCabecalho49 = value; }
    }

    protected virtual Label lblNomeEmpresa49
    {
        get { return _lblNomeEmpresa49; }
        set { _lblNomeEmpresa49 = value; }
    }

    protected virtual Label lblCronos49
    {
        get { return _lblCronos49; }
        set { _lblCronos49 = value; }
    }

    protected virtual Label lblTitulo49
    {
        get { return _lblTitulo49; }
        set { _lblTitulo49 = value; }
    }

    protected virtual Label RotuloEmpregado49
    {
        get { return _RotuloEmpregado49; }
        set { _RotuloEmpregado49 = value; }
    }

    protected virtual Label lblNumeroEmpregado49
    {
        get { return _lblNumeroEmpregado49; }
        set { _lblNumeroEmpregado49 = value; }
    }

    protected virtual Label RotuloSeparador49
    {
        get { return _RotuloSeparador49; }
        set { _RotuloSeparador49 = value; }
    }

    protected virtual Label lblNome49
    {
        get { return _lblNome49; }
        set { _lblNome49 = value; }
    }

    protected virtual Label RotuloCentroCusto49
    {
        get { return _RotuloCentroCusto49; }
        set { _RotuloCentroCusto49 = value; }
    }

    protected virtual Label lblCentroCusto49
    {
        get { return _lblCentroCusto49; }
        set { _lblCentroCusto49 = value; }
    }

    protected virtual Label RotuloOficina49
    {
        get { return _RotuloOficina49; }
        set { _RotuloOficina49 = value; }
    }

    protected virtual Label lblOficina49
    {
        get { return _lblOficina49; }
        set { _lblOficina49 = value; }
    }

    protected virtual Label RotuloAdmissao49
    {
        get { return _RotuloAdmissao49; }
        set { _RotuloAdmissao49 = value; }
    }

    protected virtual Label lblAdmissao49
    {
        get { return _lblAdmissao49; }
        set { _lblAdmissao49 = value; }
    }

    /// <summary>
    /// Moving the RowDataBound handler off the old grid and onto the new one keeps exactly one
    /// subscription. Without it, replacing the grid would leave a stale handler or attach a
    /// duplicate.
    /// </summary>
    protected virtual GridView grdDados49
    {
        get { return _grdDados49; }
        set
        {
            if (_grdDados49 != null)
            { _grdDados49.RowDataBound -= grdDados49_RowDataBound; }
            _grdDados49 = value;
            if (_grdDados49 != null)
            { _grdDados49.RowDataBound += grdDados49_RowDataBound; }
        }
    }

    protected virtual Label RotuloHorasPrevistas49
    {
        get { return _RotuloHorasPrevistas49; }
        set { _RotuloHorasPrevistas49 = value; }
    }

    protected virtual Label lblHorasPrevistas49
    {
        get { return _lblHorasPrevistas49; }
        set { _lblHorasPrevistas49 = value; }
    }

    protected virtual Label RotuloHorasTrabalhadas49
    {
        get { return _RotuloHorasTrabalhadas49; }
        set { _RotuloHorasTrabalhadas49 = value; }
    }

    protected virtual Label lblHorasTrabalhadas49
    {
        get { return _lblHorasTrabalhadas49; }
        set { _lblHorasTrabalhadas49 = value; }
    }

    protected virtual Label RotuloHorasSaldo49
    {
        get { return _RotuloHorasSaldo49; }
        set { _RotuloHorasSaldo49 = value; }
    }

    protected virtual Label lblHorasSaldo49
    {
        get { return _lblHorasSaldo49; }
        set { _lblHorasSaldo49 = value; }
    }

    protected virtual GridView grdDadosFaltas49
    {
        get { return _grdDadosFaltas49; }
        set { _grdDadosFaltas49 = value; }
    }

    protected virtual GridView grdDadosExtras49
    {
        get { return _grdDadosExtras49; }
        set { _grdDadosExtras49 = value; }
    }

    protected virtual Label RotuloTexto49
    {
        get { return _RotuloTexto49; }
        set { _RotuloTexto49 = value; }
    }

    protected virtual Label RotuloAssinatura49
    {
        get { return _RotuloAssinatura49; }
        set { _RotuloAssinatura49 = value; }
    }

    protected virtual Panel pnlRodapeTotais49
    {
        get { return _pnlRodapeTotais49; }
        set { _pnlRodapeTotais49 = value; }
    }

    protected virtual Panel pnlNumeroEmpregado49
    {
        get { return _pnlNumeroEmpregado49; }
        set { _pnlNumeroEmpregado49 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho50
    {
        get { return _ImgCabecalho50; }
        set { _ImgCabecalho50 = value; }
    }

    protected virtual Label lblNomeEmpresa50
    {
        get { return _lblNomeEmpresa50; }
        set { _lblNomeEmpresa50 = value; }
    }

    protected virtual Label lblCronos50
    {
        get { return _lblCronos50; }
        set { _lblCronos50 = value; }
    }

    protected virtual Label lblTitulo50
    {
        get { return _lblTitulo50; }
        set { _lblTitulo50 = value; }
    }

    protected virtual Label RotuloEmpregado50
    {
        get { return _RotuloEmpregado50; }
        set { _RotuloEmpregado50 = value; }
    }

    protected virtual Label lblNumeroEmpregado50
    {
        get { return _lblNumeroEmpregado50; }
        set { _lblNumeroEmpregado50 = value; }
    }

    protected virtual Label RotuloSeparador50
    {
        get { return _RotuloSeparador50; }
        set { _RotuloSeparador50 = value; }
    }

    protected virtual Label lblNome50
    {
        get { return _lblNome50; }
        set { _lblNome50 = value; }
    }

    protected virtual Label RotuloCentroCusto50
    {
        get { return _RotuloCentroCusto50; }
        set { _RotuloCentroCusto50 = value; }
    }

    protected virtual Label lblCentroCusto50
    {
        get { return _lblCentroCusto50; }
        set { _lblCentroCusto50 = value; }
    }

    protected virtual Label RotuloOficina50
    {
        get { return _RotuloOficina50; }
        set { _RotuloOficina50 = value; }
    }

    protected virtual Label lblOficina50
    {
        get { return _lblOficina50; }
        set { _lblOficina50 = value; }
    }

    protected virtual Label RotuloAdmissao50
    {
        get { return _RotuloAdmissao50; }
        set { _RotuloAdmissao50 = value; }
    }

    protected virtual Label lblAdmissao50
    {
        get { return _lblAdmissao50; }
        set { _lblAdmissao50 = value; }
    }

    /// <summary>
    /// This follows the same handler swap as grdDados49, here for grdDados50_RowDataBound.
    /// </summary>
    protected virtual GridView grdDados50
    {
        get { return _grdDados50; }
        set
        {
            if (_grdDados50 != null)
            { _grdDados50.RowDataBound -= grdDados50_RowDataBound; }
            _grdDados50 = value;
            if (_grdDados50 != null)
            { _grdDados50.RowDataBound += grdDados50_RowDataBound; }
        }
    }

    protected virtual Label RotuloHorasPrevistas50
    {
        get { return _RotuloHorasPrevistas50; }
        set { _RotuloHorasPrevistas50 = value; }
    }

    protected virtual Label lblHorasPrevistas50
    {
        get { return _lblHorasPrevistas50; }
        set { _lblHorasPrevistas50 = value; }
    }

    protected virtual Label RotuloHorasTrabalhadas50
    {
        get { return _RotuloHorasTrabalhadas50; }
        set { _RotuloHorasTrabalhadas50 = value; }
    }

    protected virtual Label lblHorasTrabalhadas50
    {
        get { return _lblHorasTrabalhadas50; }
        set { _lblHorasTrabalhadas50 = value; }
    }

    protected virtual Label RotuloHorasSaldo50
    {
        get { return _RotuloHorasSaldo50; }
        set { _RotuloHorasSaldo50 = value; }
    }

    protected virtual Label lblHorasSaldo50
    {
        get { return _lblHorasSaldo50; }
        set { _lblHorasSaldo50 = value; }
    }

    protected virtual GridView grdDadosFaltas50
    {
        get { return _grdDadosFaltas50; }
        set { _grdDadosFaltas50 = value; }
    }

    protected virtual GridView grdDadosExtras50
    {
        get { return _grdDadosExtras50; }
        set { _grdDadosExtras50 = value; }
    }

    protected virtual Label RotuloTexto50
    {
        get { return _RotuloTexto50; }
        set { _RotuloTexto50 = value; }
    }

    protected virtual Label RotuloAssinatura50
    {
        get { return _RotuloAssinatura50; }
        set { _RotuloAssinatura50 = value; }
    }

    protected virtual Panel pnlRodapeTotais50
    {
        get { return _pnlRodapeTotais50; }
        set { _pnlRodapeTotais50 = value; }
    }

    protected virtual Panel pnlNumeroEmpregado50
    {
        get { return _pnlNumeroEmpregado50; }
        set { _pnlNumeroEmpregado50 = value; }
    }

    protected virtual HtmlForm form1
    {
        get { return _form1; }
        set { _form1 = value; }
    }

    /// <summary>
    /// Page_Load reads the period and the hide settings, builds the report and then asks the
    /// browser to print it. This happens on every request, including postbacks.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        // The query-string Filtro is parsed first, but intFiltro is overwritten unconditionally
        // further down by LordaVex.Variaveis.LerintFiltro(), so the request value never reaches
        // Imprimir. A non-numeric Filtro still throws here, because Conversions.ToInteger raises
        // on text it cannot convert.
        if (!string.IsNullOrEmpty(Request["Filtro"]))
        {
            intFiltro = Conversions.ToInteger (Request["Filtro"]);
        }

        // Colours are set up before the report is built, so Imprimir can use them.
        InicializarCores();
        // OcultarHorasWeb is read from sisConfiguracaoGeral and falls back to "0" when no row has
        // it set. Conversion.Val turns text that is not numeric into 0, and Math.Round then gives
        // an integer, so "1" becomes 1 and "abc" becomes 0.
        intOcultarHorasWeb = Convert.ToInt32(Math.Round(Conversion.Val(LordaVex.FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "OcultarHorasWeb", "Not OcultarHorasWeb Is Null", Convert.ToString(0)))));
        // OcultarSaldoWeb follows the same conversion as OcultarHorasWeb, so a missing or
        // non-numeric setting ends up as 0.
        intOcultarSaldoWeb = Convert.ToInt32(Math.Round(Conversion.Val(LordaVex.FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "OcultarSaldoWeb", "Not OcultarSaldoWeb Is Null", Convert.ToString(0)))));

        // This value replaces any Filtro taken from the request above; the filter and period used
        // for the report come from LordaVex.Variaveis, not from the query string.
        intFiltro = LordaVex.Variaveis.LerintFiltro();
        dtDataInicio = LordaVex.Variaveis.LerDataInicio();
        dtDataFim = LordaVex.Variaveis.LerDataFim();

        // DateTime.MinValue means no end date was supplied, so the period is taken to run up to
        // the current server time. For example, a start date with no end date covers everything
        // from that start until now.
        if (DateTime.Compare(dtDataFim, DateTime.MinValue) == 0)
        { dtDataFim = DateAndTime.Now; }

        // The processing start date is read separately from the report period and is applied as it
        // stands, with no MinValue substitution.
        dtDataInicioProcessamento = LordaVex.Variaveis.LerDataInicioProcessamento();

        // The report has to be built before the print script is written, so that the page content
        // is already in place by the time the browser runs window.print().
        Imprimir();

        // Response.Write emits this script ahead of the rendered page markup, so the print dialog
        // opens as soon as the browser parses it.
        Response.Write("<script language='javascript'> window.print() </script>");

    }

}
