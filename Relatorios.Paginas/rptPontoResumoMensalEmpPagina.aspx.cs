/*
 * Prints a one-page monthly time-attendance summary for at most two employees, taken in number
 * order from the saved filter. Page_Load reads display settings, the filter and the period, then
 * calls Imprimir. Imprimir selects the employees and hands the first and second rows to
 * ImprimirBloco, together with the 49 or the 50 set of controls. ImprimirBloco binds the day rows,
 * sums the totals and fills the per-code grids through HorasPorCodigo, and RowDataBound on the
 * main grids runs FormatarLinha on each row. The fields set in Page_Load and Imprimir are read by
 * the later methods, so that call order must hold.
 */
using System;
using System.Data;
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
using LordaVex.DAL.OLEDB;

public partial class relatorios_rptPontoResumoMensalEmpPagina : System.Web.UI.Page
{
    private Panel _pnlNumeroEmpregado48;
    /// <summary>
    /// Controls of the first block (suffix 49), which ImprimirBloco fills for the first employee
    /// returned by Imprimir's query.
    /// </summary>
    private System.Web.UI.WebControls.Image _ImgCabecalho49;
    private Label _lblNomeEmpresa49;
    private Label _lblCronos49;
    private Label _lblTitulo49;
    private Label _RotuloEmpregado49;
    private Label _lblNumeroEmpregado49;
    private Label _RotuloSeparador49;
    private Label _lblNome49;
    private Label _RotuloCentroCusto49;
    private Label _lblCentroCusto49;
    private Label _RotuloOficina49;
    private Label _lblOficina49;
    private Label _RotuloAdmissao49;
    private Label _lblAdmissao49;
    private GridView _grdDados49;
    private Label _RotuloHorasPrevistas49;
    private Label _lblHorasPrevistas49;
    private Label _RotuloHorasTrabalhadas49;
    private Label _lblHorasTrabalhadas49;
    private Label _RotuloHorasSaldo49;
    private Label _lblHorasSaldo49;
    private GridView _grdDadosFaltas49;
    private GridView _grdDadosExtras49;
    private Label _RotuloTexto49;
    private Label _RotuloAssinatura49;
    private Panel _pnlRodapeTotais49;
    private Panel _pnlNumeroEmpregado49;
    /// <summary>
    /// Controls of the second block (suffix 50), with the same layout as the 49 set, filled for the
    /// second employee.
    /// </summary>
    private System.Web.UI.WebControls.Image _ImgCabecalho50;
    private Label _lblNomeEmpresa50;
    private Label _lblCronos50;
    private Label _lblTitulo50;
    private Label _RotuloEmpregado50;
    private Label _lblNumeroEmpregado50;
    private Label _RotuloSeparador50;
    private Label _lblNome50;
    private Label _RotuloCentroCusto50;
    private Label _lblCentroCusto50;
    private Label _RotuloOficina50;
    private Label _lblOficina50;
    private Label _RotuloAdmissao50;
    private Label _lblAdmissao50;
    private GridView _grdDados50;
    private Label _RotuloHorasPrevistas50;
    private Label _lblHorasPrevistas50;
    private Label _RotuloHorasTrabalhadas50;
    private Label _lblHorasTrabalhadas50;
    private Label _RotuloHorasSaldo50;
    private Label _lblHorasSaldo50;
    private GridView _grdDadosFaltas50;
    private GridView _grdDadosExtras50;
    private Label _RotuloTexto50;
    private Label _RotuloAssinatura50;
    private Panel _pnlRodapeTotais50;
    private Panel _pnlNumeroEmpregado50;
    private HtmlForm _form1;

    /// <summary>
    /// Saved filter number; 0 means no WHERE clause, so every employee in Pessoal is selected.
    /// </summary>
    private int intFiltro;
    /// <summary>
    /// The value 1 hides each block's totals footer; any other value, including the default 0,
    /// shows it.
    /// </summary>
    private int intOcultarHorasWeb;
    /// <summary>
    /// The value 1 hides the balance value and its caption, but leaves the rest of the footer
    /// visible.
    /// </summary>
    private int intOcultarSaldoWeb;
    /// <summary>
    /// Period bounds shared by the title and by every HorasEmpregado query in ImprimirBloco and
    /// HorasPorCodigo.
    /// </summary>
    private DateTime dtDataInicio;
    private DateTime dtDataFim;
    /// <summary>
    /// Start of the balance accumulation, passed only to SaldoAcumuladoBH; it is read separately
    /// from dtDataInicio.
    /// </summary>
    private DateTime dtDataInicioProcessamento;
    /// <summary>
    /// Set by InicializarCores and read by FormatarLinha while the grids bind.
    /// </summary>
    private System.Drawing.Color corFalta;
    private System.Drawing.Color corFimSemana;
    /// <summary>
    /// Read once in Imprimir and reused by both blocks.
    /// </summary>
    private string strNomeEmpresa;
    private string strCodigosFaltaCompensacao;
    private int intPeriodicidadeCompensacao;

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
    /// Moves the RowDataBound handler along with the grid: the old instance is unsubscribed before
    /// the new one is subscribed, so a reassigned grid never formats its rows twice and a replaced
    /// grid stops calling FormatarLinha. Without the subscription, dates and hours would show
    /// unformatted.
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

    /// <summary>
    /// No handler is attached to this grid because HorasPorCodigo already hands it formatted text.
    /// </summary>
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
    /// Same handler wiring as grdDados49, for the second block's day grid.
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

    /// <summary>
    /// Plain setters, as in the 49 set: these grids receive text that is already formatted.
    /// </summary>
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

        // Must run before Imprimir, because FormatarLinha reads the colours during DataBind.
        InicializarCores();
        // Conversion.Val reads the stored text as a number, taking leading digits and giving 0 for
        // non-numeric text, and Round turns it into an integer. Example: "1" gives 1, which hides
        // the totals panel in ImprimirBloco.
        intOcultarHorasWeb = Convert.ToInt32(Math.Round(Conversion.Val(LordaVex.FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "OcultarHorasWeb", "Not OcultarHorasWeb Is Null", "0"))));
        intOcultarSaldoWeb = Convert.ToInt32(Math.Round(Conversion.Val(LordaVex.FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "OcultarSaldoWeb", "Not OcultarSaldoWeb Is Null", "0"))));

        // This value replaces any Filtro taken from the request above; the filter and period used
        // for the report come from LordaVex.Variaveis, not from the query string.
        intFiltro = LordaVex.Variaveis.LerintFiltro();
        dtDataInicio = LordaVex.Variaveis.LerDataInicio();
        dtDataFim = LordaVex.Variaveis.LerDataFim();

        // An unset end date (DateTime.MinValue) becomes the current moment, so the queries run up
        // to now and the title shows today's date as the end.
        if (DateTime.Compare(dtDataFim, DateTime.MinValue) == 0)
        { dtDataFim = DateAndTime.Now; }

        dtDataInicioProcessamento = LordaVex.Variaveis.LerDataInicioProcessamento();

        // Imprimir depends on every field set above; if it ran earlier, it would query with
        // default dates and filter 0.
        Imprimir();

        // Written straight into the response after the controls are filled, so the browser opens
        // its print dialog for the report.
        Response.Write("<script language='javascript'> window.print() </script>");

    }

    /// <summary>
    /// The colours that the grids paint absence rows and weekend days with.
    /// </summary>
    private void InicializarCores()
    {
        corFalta = System.Drawing.Color.Red;
        corFimSemana = System.Drawing.Color.LightGray;
    }

    /// <summary>
    /// Fills blocks 49 and 50 with the first two employees of the saved filter intFiltro (all when
    /// it is 0), in number order; a block left without one is hidden.
    /// </summary>
    private void Imprimir()
    {
        // An empty string means no WHERE clause is appended to the query below.
        string strFiltro = "";
        if (intFiltro != 0)
        {
            strFiltro = LordaVex.FuncoesWeb.CriaFiltro(intFiltro, new string[7], "", "");
            // When the connection string contains "sqloledb" (a case-sensitive match), the # date
            // delimiters in the filter become single quotes, the form SQL Server accepts.
            if (Strings.InStr(LordaVex.FuncoesWeb.LerWebConfig("ConnStr"), "sqloledb", CompareMethod.Binary) != 0)
                strFiltro = LordaVex.FuncoesWeb.StrTran(strFiltro, "#", "'", 0, 0);
        }
        // The centre description comes from a scalar subquery, so an employee with no matching
        // CentroCusto row still appears, with a null description. Ordering by number decides which
        // employees go to blocks 49 and 50.
        DataTable rsEmpregados = LigacaoFastOLEDB.FastExecReader("SELECT NumeroEmpregado, Nome, Oficina, DataAdmissao, (SELECT Descricao FROM CentroCusto WHERE CentroCusto.CentroCusto=Pessoal.CentroCusto) As DescricaoCentroCusto FROM Pessoal"
            + (strFiltro == "" ? "" : " WHERE " + strFiltro) + " ORDER BY NumeroEmpregado");

        strNomeEmpresa = Convert.ToString(LordaVex.FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "NomeEmpresa", "Not NomeEmpresa Is Null", ""));
        // Unset, no absence code is compensated ("(0)"): an empty list would break the balance's SQL.
        strCodigosFaltaCompensacao = Convert.ToString(LordaVex.FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "CodigosFaltaCompensacao", "Not CodigosFaltaCompensacao Is Null", "(0)"));
        // Defaults to 1 when the setting is null.
        intPeriodicidadeCompensacao = Convert.ToInt32(LordaVex.FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "PeriodicidadeCompensacao", "Not PeriodicidadeCompensacao Is Null", 1));

        // Example: a filter that matches three employees fills block 49 with the lowest number and
        // block 50 with the next, and the third is not printed. With no match, both panels are
        // hidden.
        if (rsEmpregados.Rows.Count > 0)
            ImprimirBloco(rsEmpregados.Rows[0],
                ImgCabecalho49, lblNomeEmpresa49, lblCronos49, lblTitulo49, lblNumeroEmpregado49,
                lblNome49, lblCentroCusto49, lblOficina49, lblAdmissao49, grdDados49, lblHorasPrevistas49,
                lblHorasTrabalhadas49, RotuloHorasSaldo49, lblHorasSaldo49, grdDadosFaltas49,
                grdDadosExtras49, RotuloTexto49, RotuloAssinatura49, pnlRodapeTotais49);
        else
            pnlNumeroEmpregado49.Visible = false;
        // Rows[1] is read only when a second row exists.
        if (rsEmpregados.Rows.Count > 1)
            ImprimirBloco(rsEmpregados.Rows[1],
                ImgCabecalho50, lblNomeEmpresa50, lblCronos50, lblTitulo50, lblNumeroEmpregado50,
                lblNome50, lblCentroCusto50, lblOficina50, lblAdmissao50, grdDados50, lblHorasPrevistas50,
                lblHorasTrabalhadas50, RotuloHorasSaldo50, lblHorasSaldo50, grdDadosFaltas50,
                grdDadosExtras50, RotuloTexto50, RotuloAssinatura50, pnlRodapeTotais50);
        else
            pnlNumeroEmpregado50.Visible = false;
    }

    /// <summary>
    /// Fills one employee's block: header, employee data, his rows in the period, the totals and
    /// balance (hidden as OcultarHorasWeb and OcultarSaldoWeb say), absence and extra hours by
    /// code, and the declaration with its signature line.
    /// </summary>
    private void ImprimirBloco(DataRow rsEmpregado, System.Web.UI.WebControls.Image ImgCabecalho, Label lblNomeEmpresa,
        Label lblCronos, Label lblTitulo, Label lblNumeroEmpregado, Label lblNome, Label lblCentroCusto, Label lblOficina,
        Label lblAdmissao, GridView grdDados, Label lblHorasPrevistas, Label lblHorasTrabalhadas, Label RotuloHorasSaldo,
        Label lblHorasSaldo, GridView grdDadosFaltas, GridView grdDadosExtras, Label RotuloTexto, Label RotuloAssinatura,
        Panel pnlRodapeTotais)
    {
        // This number is the parameter for every hours query and for the balance below.
        long lngNumeroEmpregado = Convert.ToInt64(rsEmpregado["NumeroEmpregado"]);

        // Every block gets the same fixed image path.
        ImgCabecalho.ImageUrl = "~/imagens/vazio.gif";
        lblNomeEmpresa.Text = strNomeEmpresa;
        // Shows the moment of printing, not the end of the period.
        lblCronos.Text = DateAndTime.Now.ToString("dd-MM-yyyy HH:mm");
        lblTitulo.Text = "Resumo Mensal de Ponto de " + dtDataInicio.ToString("dd-MM-yyyy") + " a " + dtDataFim.ToString("dd-MM-yyyy");
        lblNumeroEmpregado.Text = lngNumeroEmpregado.ToString();
        lblNome.Text = Convert.ToString(rsEmpregado["Nome"]);
        lblCentroCusto.Text = Convert.ToString(rsEmpregado["DescricaoCentroCusto"]);
        lblOficina.Text = Convert.ToString(rsEmpregado["Oficina"]);
        // A null admission date leaves the label's markup text unchanged.
        if (!Information.IsDBNull(rsEmpregado["DataAdmissao"]))
            lblAdmissao.Text = Convert.ToDateTime(rsEmpregado["DataAdmissao"]).ToString("dd-MM-yyyy");

        // Rows are ordered by day, then by DataInicio within the day. DiaSemana comes from the
        // database function dbo.DiaSemana applied to DatePart(dw, Data), whose numbering follows
        // the server's first-day-of-week setting.
        DataTable rsHoras = LigacaoFastOLEDB.FastExecReader("SELECT Data, dbo.DiaSemana(DatePart(dw, Data)) As DiaSemana, TipoHora, Horas FROM HorasEmpregado WHERE NumeroEmpregado=? And Data>=? And Data<=? ORDER BY Data, DataInicio",
            lngNumeroEmpregado, dtDataInicio, dtDataFim);
        // DataBind raises RowDataBound for each row, and the handler passes the row to
        // FormatarLinha.
        grdDados.DataSource = rsHoras;
        grdDados.DataBind();

        // Planned: normal (0) plus absence (1); worked: normal plus extra (2, 3).
        int intPrevistas = 0, intTrabalhadas = 0;
        // Example: a type 0 row of 8:00 and a type 1 row of 4:30 give planned 480 + 270 = 750
        // minutes, "12:30", and worked 480 minutes, "8:00".
        foreach (DataRow rsHora in rsHoras.Rows)
        {
            // The cast requires each Horas value to arrive as a TimeSpan. Only its Hours and
            // Minutes components are counted, and seconds are dropped.
            TimeSpan tsHoras = (TimeSpan)rsHora["Horas"];
            int intTipo = Convert.ToInt32(rsHora["TipoHora"]);
            if (intTipo == 0 || intTipo == 1)
                intPrevistas += tsHoras.Hours * 60 + tsHoras.Minutes;
            if (intTipo == 0 || intTipo == 2 || intTipo == 3)
                intTrabalhadas += tsHoras.Hours * 60 + tsHoras.Minutes;
        }
        lblHorasPrevistas.Text = HorasMinutos(intPrevistas);
        lblHorasTrabalhadas.Text = HorasMinutos(intTrabalhadas);
        // The balance runs from dtDataInicioProcessamento to dtDataFim, so it can differ from
        // planned minus worked for the period shown.
        lblHorasSaldo.Text = LordaVex.FuncoesWeb.SaldoAcumuladoBH(lngNumeroEmpregado, dtDataInicioProcessamento, dtDataFim, strCodigosFaltaCompensacao, intPeriodicidadeCompensacao);

        // Type 1 rows are summed by CodigoFalta and types 2 and 3 by CodigoExtra. The last
        // argument becomes the header of the code column.
        grdDadosFaltas.DataSource = HorasPorCodigo(lngNumeroEmpregado, "CodigoFalta", "1", "Falta");
        grdDadosFaltas.DataBind();
        grdDadosExtras.DataSource = HorasPorCodigo(lngNumeroEmpregado, "CodigoExtra", "2, 3", "Extra");
        grdDadosExtras.DataBind();

        RotuloTexto.Text = "Declaro que os registos acima correspondem ao meu tempo de trabalho no período indicado.";
        RotuloAssinatura.Text = "Assinatura: ________________________________________";

        // Only the value 1 hides the footer; for example, 0 or 2 leaves it shown.
        pnlRodapeTotais.Visible = intOcultarHorasWeb != 1;
        RotuloHorasSaldo.Visible = intOcultarSaldoWeb != 1;
        lblHorasSaldo.Visible = intOcultarSaldoWeb != 1;
    }

    /// <summary>
    /// The employee's hours of the types strTipos in the period, summed by the field strCodigo,
    /// as a table of the code (column strColuna) and the hours as h:mm.
    /// </summary>
    private DataTable HorasPorCodigo(long lngNumeroEmpregado, string strCodigo, string strTipos, string strColuna)
    {
        // strCodigo and strTipos are spliced into the SQL text rather than bound, so they must be
        // a HorasEmpregado column name and a comma-separated list of numeric types, as both
        // callers pass. The minutes are summed the same way as in ImprimirBloco's loop, so these
        // grids agree with the totals.
        DataTable rs = LigacaoFastOLEDB.FastExecReader("SELECT " + strCodigo + ", Sum(DatePart(HOUR ,Horas) * 60 + DatePart(MINUTE ,Horas)) FROM HorasEmpregado WHERE NumeroEmpregado=? And TipoHora In (" + strTipos + ") And Data>=? And Data<=? GROUP BY " + strCodigo + " ORDER BY " + strCodigo,
            lngNumeroEmpregado, dtDataInicio, dtDataFim);
        // Columns added by name alone are string columns, so the code is shown as text.
        DataTable dt = new DataTable();
        dt.Columns.Add(strColuna);
        dt.Columns.Add("Horas");
        foreach (DataRow r in rs.Rows)
            dt.Rows.Add(r[0], HorasMinutos(Convert.ToInt32(r[1])));
        return dt;
    }

    /// <summary>
    /// Integer division gives the hours, which are not padded and not wrapped at 24, and the
    /// remainder is padded to two digits. Examples: 125 gives "2:05", 1500 gives "25:00" and 0
    /// gives "0:00".
    /// </summary>
    private static string HorasMinutos(int intMinutos)
    {
        return (intMinutos / 60) + ":" + (intMinutos % 60).ToString("00");
    }

    /// <summary>
    /// Both day grids share one formatting routine.
    /// </summary>
    protected void grdDados49_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados50_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    /// <summary>
    /// Shows the date as dd-MM-yyyy and the hours as h:mm, and paints weekend days and absence
    /// rows (TipoHora 1) with the colours InicializarCores set.
    /// </summary>
    private void FormatarLinha(GridViewRow linha)
    {
        // Header and footer rows have no data item to read, so they are left as they are.
        if (linha.RowType != DataControlRowType.DataRow)
            return;
        // The DataTable bound in ImprimirBloco delivers each row as a DataRowView.
        DataRowView rs = (DataRowView)linha.DataItem;
        DateTime dtData = Convert.ToDateTime(rs["Data"]);
        TimeSpan tsHoras = (TimeSpan)rs["Horas"];
        // Cell indexes follow the SELECT's column order (Data, DiaSemana, TipoHora, Horas), so
        // changing the grid's column order would put the text in the wrong cells.
        linha.Cells[0].Text = dtData.ToString("dd-MM-yyyy");
        linha.Cells[3].Text = HorasMinutos(tsHoras.Hours * 60 + tsHoras.Minutes);
        // Weekends are decided by .NET's DayOfWeek, independently of the DiaSemana text from the
        // database.
        if (dtData.DayOfWeek == DayOfWeek.Saturday || dtData.DayOfWeek == DayOfWeek.Sunday)
            linha.BackColor = corFimSemana;
        // A weekend absence row gets both the grey background and the red text.
        if (Convert.ToInt32(rs["TipoHora"]) == 1)
            linha.ForeColor = corFalta;
    }
}
