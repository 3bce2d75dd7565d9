/*
 * Builds a printable time-clock report with one block per employee. Each block shows the
 * employee's worked and absent hours over a saved date range. Page_Load reads the saved filter and
 * period, defaulting the end date to now, then calls Imprimir. Imprimir lists the matching
 * employees, binds one fixed numbered block of controls to each, and hides the blocks left over.
 * While each grid binds, its numbered RowDataBound handler passes the row to FormatarLinha, which
 * formats the date and hours and colours absence rows red. Page_Load then writes a script that
 * opens the browser's print dialog.
 */
using System;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Security.Cryptography;
using System.Data.SqlClient;
using System.Drawing;
using Microsoft.VisualBasic;
using LordaVex.DAL.OLEDB;

public partial class relatorios_rptPontoEmpPagina : System.Web.UI.Page
{
    /// <summary>
    /// Backing fields for the numbered blocks. Use the properties rather than these fields, because
    /// only the grid setters attach the row-styling handler.
    /// </summary>
    private Label _lblTitulo11;
    /// <summary>
    /// Set this only through grdDados11. Assigning the field directly bypasses the handler swap, so
    /// rows bound to the new grid are not styled.
    /// </summary>
    private GridView _grdDados11;
    private Panel _pnlNumeroEmpregado11;
    /// <summary>
    /// Block 12's fields start here. From here on, each number repeats the same seven controls in
    /// the same order.
    /// </summary>
    private Label _lbl_Titulo12;
    private System.Web.UI.WebControls.Image _ImgCabecalho12;
    private Label _lblNomeEmpresa12;
    private Label _lblCronos12;
    private Label _lblTitulo12;
    private GridView _grdDados12;
    private Panel _pnlNumeroEmpregado12;
    private Label _lbl_Titulo13;
    private System.Web.UI.WebControls.Image _ImgCabecalho13;
    private Label _lblNomeEmpresa13;
    private Label _lblCronos13;
    private Label _lblTitulo13;
    private GridView _grdDados13;
    private Panel _pnlNumeroEmpregado13;
    private Label _lbl_Titulo14;
    private System.Web.UI.WebControls.Image _ImgCabecalho14;
    private Label _lblNomeEmpresa14;
    private Label _lblCronos14;
    private Label _lblTitulo14;
    private GridView _grdDados14;
    private Panel _pnlNumeroEmpregado14;
    private Label _lbl_Titulo15;
    private System.Web.UI.WebControls.Image _ImgCabecalho15;
    private Label _lblNomeEmpresa15;
    private Label _lblCronos15;
    private Label _lblTitulo15;
    private GridView _grdDados15;
    private Panel _pnlNumeroEmpregado15;
    private Label _lbl_Titulo16;
    private System.Web.UI.WebControls.Image _ImgCabecalho16;
    private Label _lblNomeEmpresa16;
    private Label _lblCronos16;
    private Label _lblTitulo16;
    private GridView _grdDados16;
    private Panel _pnlNumeroEmpregado16;
    private Label _lbl_Titulo17;
    private System.Web.UI.WebControls.Image _ImgCabecalho17;
    private Label _lblNomeEmpresa17;
    private Label _lblCronos17;
    private Label _lblTitulo17;
    private GridView _grdDados17;
    private Panel _pnlNumeroEmpregado17;
    private Label _lbl_Titulo18;
    private System.Web.UI.WebControls.Image _ImgCabecalho18;
    private Label _lblNomeEmpresa18;
    private Label _lblCronos18;
    private Label _lblTitulo18;
    private GridView _grdDados18;
    private Panel _pnlNumeroEmpregado18;
    private Label _lbl_Titulo19;
    private System.Web.UI.WebControls.Image _ImgCabecalho19;
    private Label _lblNomeEmpresa19;
    private Label _lblCronos19;
    private Label _lblTitulo19;
    private GridView _grdDados19;
    private Panel _pnlNumeroEmpregado19;
    private Label _lbl_Titulo20;
    private System.Web.UI.WebControls.Image _ImgCabecalho20;
    private Label _lblNomeEmpresa20;
    private Label _lblCronos20;
    private Label _lblTitulo20;
    private GridView _grdDados20;
    private Panel _pnlNumeroEmpregado20;
    private Label _lbl_Titulo21;
    private System.Web.UI.WebControls.Image _ImgCabecalho21;
    private Label _lblNomeEmpresa21;
    private Label _lblCronos21;
    private Label _lblTitulo21;
    private GridView _grdDados21;
    private Panel _pnlNumeroEmpregado21;
    private Label _lbl_Titulo22;
    /// <summary>
    /// Last backing field in this list. Block 22's remaining controls are reached in Imprimir
    /// through properties of the same pattern.
    /// </summary>
    private System.Web.UI.WebControls.Image _ImgCabecalho22;

    /// <summary>
    /// The first block has a title label, grid and employee-number panel here. Its header image,
    /// company name and lblCronos label are not declared in this class, unlike every block from 12
    /// on.
    /// </summary>
    protected virtual Label lblTitulo11
    {
        get { return _lblTitulo11; }
        set { _lblTitulo11 = value; }
    }

    /// <summary>
    /// Wraps the first block's grid so its RowDataBound handler follows whatever control is
    /// assigned. Rows are styled in grdDados11_RowDataBound as the grid is filled, so binding data
    /// before this property is set skips that styling.
    /// </summary>
    protected virtual GridView grdDados11
    {
        get { return _grdDados11; }
        set
        {
            // Detach the handler from the grid being replaced first. Otherwise the old grid keeps
            // calling grdDados11_RowDataBound if it is still bound, and assigning the same grid
            // again would attach the handler twice, so each row would be styled twice.
            if (_grdDados11 != null)
                _grdDados11.RowDataBound -= grdDados11_RowDataBound;
            // The field changes between the detach and the attach, so the handler is never on two
            // grids at once.
            _grdDados11 = value;
            // Attach only when a grid was assigned. Setting null leaves the property empty with no
            // handler attached, and a later non-null assignment attaches it again.
            if (_grdDados11 != null)
                _grdDados11.RowDataBound += grdDados11_RowDataBound;
        }
    }

    /// <summary>
    /// The employee-number panel of block 11. It is only stored and returned here; it has no
    /// handlers attached.
    /// </summary>
    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado11
    {
        get { return _pnlNumeroEmpregado11; }
        set { _pnlNumeroEmpregado11 = value; }
    }

    /// <summary>
    /// From block 12 on, each block declares lbl_Titulo, ImgCabecalho, lblNomeEmpresa, lblCronos,
    /// lblTitulo, grdDados and pnlNumeroEmpregado with the same number. lbl_Titulo and lblTitulo
    /// are two separate labels despite the similar names.
    /// </summary>
    protected virtual Label lbl_Titulo12
    {
        get { return _lbl_Titulo12; }
        set { _lbl_Titulo12 = value; }
    }

    /// <summary>
    /// The header image for block 12. Its getter and setter only store the control and attach
    /// nothing.
    /// </summary>
    protected virtual System.Web.UI.WebControls.Image ImgCabecalho12
    {
        get { return _ImgCabecalho12; }
        set { _ImgCabecalho12 = value; }
    }

    /// <summary>
    /// Imprimir fills this with the company name read once from sisConfiguracaoGeral. The same text
    /// goes to every block that has a header.
    /// </summary>
    protected virtual Label lblNomeEmpresa12
    {
        get { return _lblNomeEmpresa12; }
        set { _lblNomeEmpresa12 = value; }
    }

    /// <summary>
    /// Plain pass-through to its backing field, like the other label properties. Only the grid
    /// properties react when a value is assigned.
    /// </summary>
    protected virtual Label lblCronos12
    {
        get { return _lblCronos12; }
        set { _lblCronos12 = value; }
    }

    /// <summary>
    /// Imprimir writes the employee's number and name here, joined by " - ". This is the only
    /// per-employee text in the block apart from the grid.
    /// </summary>
    protected virtual Label lblTitulo12
    {
        get { return _lblTitulo12; }
        set { _lblTitulo12 = value; }
    }

    /// <summary>
    /// Each numbered block has its own grid and its own RowDataBound handler with the same number.
    /// Keep the number in the property, the field and the handler matched when adding or
    /// renumbering a block, or one block's rows get another block's styling.
    /// </summary>
    protected virtual GridView grdDados12
    {
        get { return _grdDados12; }
        set
        {
            // Same swap as the other grids: detach from the previous grid before replacing it, so
            // no grid ever holds the handler twice.
            if (_grdDados12 != null)
                _grdDados12.RowDataBound -= grdDados12_RowDataBound;
            _grdDados12 = value;
            if (_grdDados12 != null)
                _grdDados12.RowDataBound += grdDados12_RowDataBound;
        }
    }

    /// <summary>
    /// Imprimir sets this panel's Visible to false when the query returns fewer employees than the
    /// block's position. It is never set back to true, so visibility otherwise keeps the markup's
    /// setting.
    /// </summary>
    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado12
    {
        get { return _pnlNumeroEmpregado12; }
        set { _pnlNumeroEmpregado12 = value; }
    }

    /// <summary>
    /// Receives the report title with the period dates, the same string for every block from 12 on.
    /// </summary>
    protected virtual Label lbl_Titulo13
    {
        get { return _lbl_Titulo13; }
        set { _lbl_Titulo13 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho13
    {
        get { return _ImgCabecalho13; }
        set { _ImgCabecalho13 = value; }
    }

    protected virtual Label lblNomeEmpresa13
    {
        get { return _lblNomeEmpresa13; }
        set { _lblNomeEmpresa13 = value; }
    }

    /// <summary>
    /// Receives the time the report was printed, as dd-MM-yyyy HH:mm. It is taken inside the loop,
    /// so two blocks can differ by a minute if the loop crosses a minute boundary.
    /// </summary>
    protected virtual Label lblCronos13
    {
        get { return _lblCronos13; }
        set { _lblCronos13 = value; }
    }

    protected virtual Label lblTitulo13
    {
        get { return _lblTitulo13; }
        set { _lblTitulo13 = value; }
    }

    /// <summary>
    /// Same attach and detach pattern for the third grid. A null value is accepted and leaves no
    /// handler attached.
    /// </summary>
    protected virtual GridView grdDados13
    {
        get { return _grdDados13; }
        set
        {
            // Removing a handler that was never attached does nothing, so this is harmless on a
            // grid that was assigned without going through this setter.
            if (_grdDados13 != null)
                _grdDados13.RowDataBound -= grdDados13_RowDataBound;
            _grdDados13 = value;
            if (_grdDados13 != null)
                _grdDados13.RowDataBound += grdDados13_RowDataBound;
        }
    }

    /// <summary>
    /// Block 13's panel. With two employees it is the first panel hidden, since index 2 is not
    /// below Rows.Count 2.
    /// </summary>
    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado13
    {
        get { return _pnlNumeroEmpregado13; }
        set { _pnlNumeroEmpregado13 = value; }
    }

    protected virtual Label lbl_Titulo14
    {
        get { return _lbl_Titulo14; }
        set { _lbl_Titulo14 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho14
    {
        get { return _ImgCabecalho14; }
        set { _ImgCabecalho14 = value; }
    }

    protected virtual Label lblNomeEmpresa14
    {
        get { return _lblNomeEmpresa14; }
        set { _lblNomeEmpresa14 = value; }
    }

    /// <summary>
    /// Stamp label for block 14. Like the other lblCronos labels, it stays as the markup set it
    /// when its block is hidden.
    /// </summary>
    protected virtual Label lblCronos14
    {
        get { return _lblCronos14; }
        set { _lblCronos14 = value; }
    }

    protected virtual Label lblTitulo14
    {
        get { return _lblTitulo14; }
        set { _lblTitulo14 = value; }
    }

    /// <summary>
    /// The fourth grid; the setter mirrors the others. A block added after block 22 needs its own
    /// handler and the same detach-then-attach setter.
    /// </summary>
    protected virtual GridView grdDados14
    {
        get { return _grdDados14; }
        set
        {
            if (_grdDados14 != null)
                _grdDados14.RowDataBound -= grdDados14_RowDataBound;
            _grdDados14 = value;
            if (_grdDados14 != null)
                _grdDados14.RowDataBound += grdDados14_RowDataBound;
        }
    }

    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado14
    {
        get { return _pnlNumeroEmpregado14; }
        set { _pnlNumeroEmpregado14 = value; }
    }

    protected virtual Label lbl_Titulo15
    {
        get { return _lbl_Titulo15; }
        set { _lbl_Titulo15 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho15
    {
        get { return _ImgCabecalho15; }
        set { _ImgCabecalho15 = value; }
    }

    protected virtual Label lblNomeEmpresa15
    {
        get { return _lblNomeEmpresa15; }
        set { _lblNomeEmpresa15 = value; }
    }

    protected virtual Label lblCronos15
    {
        get { return _lblCronos15; }
        set { _lblCronos15 = value; }
    }

    protected virtual Label lblTitulo15
    {
        get { return _lblTitulo15; }
        set { _lblTitulo15 = value; }
    }

    /// <summary>
    /// Fifth grid. Its data source is the hours of the fifth employee in NumeroEmpregado order,
    /// when there is one.
    /// </summary>
    protected virtual GridView grdDados15
    {
        get { return _grdDados15; }
        set
        {
            if (_grdDados15 != null)
                _grdDados15.RowDataBound -= grdDados15_RowDataBound;
            _grdDados15 = value;
            if (_grdDados15 != null)
                _grdDados15.RowDataBound += grdDados15_RowDataBound;
        }
    }

    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado15
    {
        get { return _pnlNumeroEmpregado15; }
        set { _pnlNumeroEmpregado15 = value; }
    }

    protected virtual Label lbl_Titulo16
    {
        get { return _lbl_Titulo16; }
        set { _lbl_Titulo16 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho16
    {
        get { return _ImgCabecalho16; }
        set { _ImgCabecalho16 = value; }
    }

    protected virtual Label lblNomeEmpresa16
    {
        get { return _lblNomeEmpresa16; }
        set { _lblNomeEmpresa16 = value; }
    }

    protected virtual Label lblCronos16
    {
        get { return _lblCronos16; }
        set { _lblCronos16 = value; }
    }

    protected virtual Label lblTitulo16
    {
        get { return _lblTitulo16; }
        set { _lblTitulo16 = value; }
    }

    protected virtual GridView grdDados16
    {
        get { return _grdDados16; }
        set
        {
            if (_grdDados16 != null)
                _grdDados16.RowDataBound -= grdDados16_RowDataBound;
            _grdDados16 = value;
            if (_grdDados16 != null)
                _grdDados16.RowDataBound += grdDados16_RowDataBound;
        }
    }

    /// <summary>
    /// Hidden when five or fewer employees match, because block 16 is at index 5.
    /// </summary>
    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado16
    {
        get { return _pnlNumeroEmpregado16; }
        set { _pnlNumeroEmpregado16 = value; }
    }

    protected virtual Label lbl_Titulo17
    {
        get { return _lbl_Titulo17; }
        set { _lbl_Titulo17 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho17
    {
        get { return _ImgCabecalho17; }
        set { _ImgCabecalho17 = value; }
    }

    protected virtual Label lblNomeEmpresa17
    {
        get { return _lblNomeEmpresa17; }
        set { _lblNomeEmpresa17 = value; }
    }

    protected virtual Label lblCronos17
    {
        get { return _lblCronos17; }
        set { _lblCronos17 = value; }
    }

    protected virtual Label lblTitulo17
    {
        get { return _lblTitulo17; }
        set { _lblTitulo17 = value; }
    }

    protected virtual GridView grdDados17
    {
        get { return _grdDados17; }
        set
        {
            if (_grdDados17 != null)
                _grdDados17.RowDataBound -= grdDados17_RowDataBound;
            _grdDados17 = value;
            if (_grdDados17 != null)
                _grdDados17.RowDataBound += grdDados17_RowDataBound;
        }
    }

    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado17
    {
        get { return _pnlNumeroEmpregado17; }
        set { _pnlNumeroEmpregado17 = value; }
    }

    /// <summary>
    /// Block 18's header label, filled only when at least eight employees match.
    /// </summary>
    protected virtual Label lbl_Titulo18
    {
        get { return _lbl_Titulo18; }
        set { _lbl_Titulo18 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho18
    {
        get { return _ImgCabecalho18; }
        set { _ImgCabecalho18 = value; }
    }

    protected virtual Label lblNomeEmpresa18
    {
        get { return _lblNomeEmpresa18; }
        set { _lblNomeEmpresa18 = value; }
    }

    protected virtual Label lblCronos18
    {
        get { return _lblCronos18; }
        set { _lblCronos18 = value; }
    }

    protected virtual Label lblTitulo18
    {
        get { return _lblTitulo18; }
        set { _lblTitulo18 = value; }
    }

    protected virtual GridView grdDados18
    {
        get { return _grdDados18; }
        set
        {
            if (_grdDados18 != null)
                _grdDados18.RowDataBound -= grdDados18_RowDataBound;
            _grdDados18 = value;
            if (_grdDados18 != null)
                _grdDados18.RowDataBound += grdDados18_RowDataBound;
        }
    }

    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado18
    {
        get { return _pnlNumeroEmpregado18; }
        set { _pnlNumeroEmpregado18 = value; }
    }

    protected virtual Label lbl_Titulo19
    {
        get { return _lbl_Titulo19; }
        set { _lbl_Titulo19 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho19
    {
        get { return _ImgCabecalho19; }
        set { _ImgCabecalho19 = value; }
    }

    protected virtual Label lblNomeEmpresa19
    {
        get { return _lblNomeEmpresa19; }
        set { _lblNomeEmpresa19 = value; }
    }

    protected virtual Label lblCronos19
    {
        get { return _lblCronos19; }
        set { _lblCronos19 = value; }
    }

    protected virtual Label lblTitulo19
    {
        get { return _lblTitulo19; }
        set { _lblTitulo19 = value; }
    }

    /// <summary>
    /// Ninth grid. The detach, assign and attach steps must stay in this order, or a reassignment
    /// can leave the handler on two grids.
    /// </summary>
    protected virtual GridView grdDados19
    {
        get { return _grdDados19; }
        set
        {
            if (_grdDados19 != null)
                _grdDados19.RowDataBound -= grdDados19_RowDataBound;
            _grdDados19 = value;
            if (_grdDados19 != null)
                _grdDados19.RowDataBound += grdDados19_RowDataBound;
        }
    }

    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado19
    {
        get { return _pnlNumeroEmpregado19; }
        set { _pnlNumeroEmpregado19 = value; }
    }

    protected virtual Label lbl_Titulo20
    {
        get { return _lbl_Titulo20; }
        set { _lbl_Titulo20 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho20
    {
        get { return _ImgCabecalho20; }
        set { _ImgCabecalho20 = value; }
    }

    protected virtual Label lblNomeEmpresa20
    {
        get { return _lblNomeEmpresa20; }
        set { _lblNomeEmpresa20 = value; }
    }

    protected virtual Label lblCronos20
    {
        get { return _lblCronos20; }
        set { _lblCronos20 = value; }
    }

    protected virtual Label lblTitulo20
    {
        get { return _lblTitulo20; }
        set { _lblTitulo20 = value; }
    }

    /// <summary>
    /// Last grid property in this class (block 20). Blocks 21 and 22 follow the same layout.
    /// </summary>
    protected virtual GridView grdDados20
    {
        get { return _grdDados20; }
        set
        {
            if (_grdDados20 != null)
                _grdDados20.RowDataBound -= grdDados20_RowDataBound;
            _grdDados20 = value;
            if (_grdDados20 != null)
                _grdDados20.RowDataBound += grdDados20_RowDataBound;
        }
    }

    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado20
    {
        get { return _pnlNumeroEmpregado20; }
        set { _pnlNumeroEmpregado20 = value; }
    }

    /// <summary>
    /// Header title for block 21, written by the same i &gt; 0 branch as the other headers.
    /// </summary>
    protected virtual Label lbl_Titulo21
    {
        get { return _lbl_Titulo21; }
        set { _lbl_Titulo21 = value; }
    }

    protected virtual System.Web.UI.WebControls.Image ImgCabecalho21
    {
        get { return _ImgCabecalho21; }
        set { _ImgCabecalho21 = value; }
    }

    protected virtual Label lblNomeEmpresa21
    {
        get { return _lblNomeEmpresa21; }
        set { _lblNomeEmpresa21 = value; }
    }

    protected virtual Label lblCronos21
    {
        get { return _lblCronos21; }
        set { _lblCronos21 = value; }
    }

    protected virtual Label lblTitulo21
    {
        get { return _lblTitulo21; }
        set { _lblTitulo21 = value; }
    }

    protected virtual GridView grdDados21
    {
        get { return _grdDados21; }
        set
        {
            if (_grdDados21 != null)
                _grdDados21.RowDataBound -= grdDados21_RowDataBound;
            _grdDados21 = value;
            if (_grdDados21 != null)
                _grdDados21.RowDataBound += grdDados21_RowDataBound;
        }
    }

    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado21
    {
        get { return _pnlNumeroEmpregado21; }
        set { _pnlNumeroEmpregado21 = value; }
    }

    /// <summary>
    /// Block 22 declares only its lbl_Titulo label and header image here; its other controls are
    /// not declared in this class.
    /// </summary>
    protected virtual Label lbl_Titulo22
    {
        get { return _lbl_Titulo22; }
        set { _lbl_Titulo22 = value; }
    }

    /// <summary>
    /// Header image for block 22. It is a plain stored reference; replacing it detaches nothing
    /// because no events are attached.
    /// </summary>
    protected virtual System.Web.UI.WebControls.Image ImgCabecalho22
    {
        get { return _ImgCabecalho22; }
        set { _ImgCabecalho22 = value; }
    }

    /// <summary>
    /// The saved employee filter. 0 means no WHERE clause, so every row of Pessoal is listed.
    /// </summary>
    private int intFiltro;
    /// <summary>
    /// Start of the period, used both in the title and as the lower bound of the hours query.
    /// Unlike the end date, it gets no default here.
    /// </summary>
    private DateTime dtDataInicio;
    /// <summary>
    /// End of the period. It is inclusive in the query and falls back to the current local time
    /// when unset.
    /// </summary>
    private DateTime dtDataFim;

    /// <summary>
    /// As in rptPontoResumoMensalEmpPagina: the filter and period come from LordaVex.Variaveis, the
    /// end date is now when unset, and the report is built before the print script is written.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        // Read on every request, postbacks included, because nothing checks IsPostBack.
        intFiltro = LordaVex.Variaveis.LerintFiltro();
        dtDataInicio = LordaVex.Variaveis.LerDataInicio();
        dtDataFim = LordaVex.Variaveis.LerDataFim();

        // DateTime.MinValue is taken as "no end date saved". Any other value, however early, is
        // used as given.
        if (DateTime.Compare(dtDataFim, DateTime.MinValue) == 0)
        { dtDataFim = DateAndTime.Now; }

        // Imprimir needs the three fields above already set, since it reads them for the filter,
        // title and query bounds.
        Imprimir();

        // Written straight into the response during Load. The page markup is rendered later in the
        // lifecycle.
        Response.Write("<script language='javascript'> window.print() </script>");
    }

    /// <summary>
    /// Fills one block per employee of the saved filter intFiltro (all when it is 0), in number
    /// order, over blocks 11 to 32; the blocks left without an employee are hidden.
    /// </summary>
    private void Imprimir()
    {
        // The six arrays are parallel: index i is block 11 + i, and there are 22 entries each.
        // Adding or removing a block means changing the same position in all six, or one
        // employee's data lands in another block's controls.
        Panel[] pnlBlocos =
        {
            pnlNumeroEmpregado11, pnlNumeroEmpregado12, pnlNumeroEmpregado13, pnlNumeroEmpregado14,
            pnlNumeroEmpregado15, pnlNumeroEmpregado16, pnlNumeroEmpregado17, pnlNumeroEmpregado18,
            pnlNumeroEmpregado19, pnlNumeroEmpregado20, pnlNumeroEmpregado21, pnlNumeroEmpregado22,
            pnlNumeroEmpregado23, pnlNumeroEmpregado24, pnlNumeroEmpregado25, pnlNumeroEmpregado26,
            pnlNumeroEmpregado27, pnlNumeroEmpregado28, pnlNumeroEmpregado29, pnlNumeroEmpregado30,
            pnlNumeroEmpregado31, pnlNumeroEmpregado32
        };
        Label[] lblTitulos =
        {
            lblTitulo11, lblTitulo12, lblTitulo13, lblTitulo14, lblTitulo15, lblTitulo16, lblTitulo17,
            lblTitulo18, lblTitulo19, lblTitulo20, lblTitulo21, lblTitulo22, lblTitulo23, lblTitulo24,
            lblTitulo25, lblTitulo26, lblTitulo27, lblTitulo28, lblTitulo29, lblTitulo30, lblTitulo31,
            lblTitulo32
        };
        GridView[] grdBlocos =
        {
            grdDados11, grdDados12, grdDados13, grdDados14, grdDados15, grdDados16, grdDados17, grdDados18,
            grdDados19, grdDados20, grdDados21, grdDados22, grdDados23, grdDados24, grdDados25, grdDados26,
            grdDados27, grdDados28, grdDados29, grdDados30, grdDados31, grdDados32
        };
        // Block 11 has no header of its own (see lblTitulo11).
        Label[] lbl_Titulos =
        {
            null, lbl_Titulo12, lbl_Titulo13, lbl_Titulo14, lbl_Titulo15, lbl_Titulo16, lbl_Titulo17,
            lbl_Titulo18, lbl_Titulo19, lbl_Titulo20, lbl_Titulo21, lbl_Titulo22, lbl_Titulo23,
            lbl_Titulo24, lbl_Titulo25, lbl_Titulo26, lbl_Titulo27, lbl_Titulo28, lbl_Titulo29,
            lbl_Titulo30, lbl_Titulo31, lbl_Titulo32
        };
        System.Web.UI.WebControls.Image[] imgCabecalhos =
        {
            null, ImgCabecalho12, ImgCabecalho13, ImgCabecalho14, ImgCabecalho15, ImgCabecalho16,
            ImgCabecalho17, ImgCabecalho18, ImgCabecalho19, ImgCabecalho20, ImgCabecalho21, ImgCabecalho22,
            ImgCabecalho23, ImgCabecalho24, ImgCabecalho25, ImgCabecalho26, ImgCabecalho27, ImgCabecalho28,
            ImgCabecalho29, ImgCabecalho30, ImgCabecalho31, ImgCabecalho32
        };
        Label[] lblEmpresas =
        {
            null, lblNomeEmpresa12, lblNomeEmpresa13, lblNomeEmpresa14, lblNomeEmpresa15, lblNomeEmpresa16,
            lblNomeEmpresa17, lblNomeEmpresa18, lblNomeEmpresa19, lblNomeEmpresa20, lblNomeEmpresa21,
            lblNomeEmpresa22, lblNomeEmpresa23, lblNomeEmpresa24, lblNomeEmpresa25, lblNomeEmpresa26,
            lblNomeEmpresa27, lblNomeEmpresa28, lblNomeEmpresa29, lblNomeEmpresa30, lblNomeEmpresa31,
            lblNomeEmpresa32
        };
        Label[] lblCronosBlocos =
        {
            null, lblCronos12, lblCronos13, lblCronos14, lblCronos15, lblCronos16, lblCronos17,
            lblCronos18, lblCronos19, lblCronos20, lblCronos21, lblCronos22, lblCronos23, lblCronos24,
            lblCronos25, lblCronos26, lblCronos27, lblCronos28, lblCronos29, lblCronos30, lblCronos31,
            lblCronos32
        };

        // An empty string here means no WHERE clause is added to the employee query below.
        string strFiltro = "";
        if (intFiltro != 0)
        {
            // Builds the WHERE clause text from the saved filter. The other arguments are passed
            // as an empty seven-slot array and two empty strings.
            strFiltro = LordaVex.FuncoesWeb.CriaFiltro(intFiltro, new string[7], "", "");
            // Strings.InStr returns 0 when the text is not found. With CompareMethod.Binary the
            // match is case-sensitive, so the # replacement only happens when the connection
            // string contains "sqloledb" in lowercase.
            if (Strings.InStr(LordaVex.FuncoesWeb.LerWebConfig("ConnStr"), "sqloledb", CompareMethod.Binary) != 0)
                strFiltro = LordaVex.FuncoesWeb.StrTran(strFiltro, "#", "'", 0, 0);
        }
        // Ordering by NumeroEmpregado fixes which employee goes to which block. With 30 matching
        // employees, only the first 22 by number are shown.
        DataTable rsEmpregados = LigacaoFastOLEDB.FastExecReader("SELECT NumeroEmpregado, Nome FROM Pessoal" + (strFiltro == "" ? "" : " WHERE " + strFiltro) + " ORDER BY NumeroEmpregado");

        // The title reads "Registo de Ponto de " followed by the start and end dates in
        // dd-MM-yyyy. When the end date was defaulted, the title shows today's date.
        string strTitulo = "Registo de Ponto de " + dtDataInicio.ToString("dd-MM-yyyy") + " a " + dtDataFim.ToString("dd-MM-yyyy");
        // Reads one field from the general configuration table, filtered to rows where NomeEmpresa
        // is not null. Convert.ToString turns a null result into an empty string.
        string strNomeEmpresa = Convert.ToString(LordaVex.FuncoesWeb.LerCampoTabela("sisConfiguracaoGeral", "NomeEmpresa", "Not NomeEmpresa Is Null", ""));

        // Loops over the blocks, not the employees. With 3 employees, indices 0 to 2 (blocks 11 to
        // 13) are filled, and indices 3 to 21 (blocks 14 to 32, 19 panels) are hidden. With no
        // employees, every panel is hidden.
        for (int i = 0; i < pnlBlocos.Length; i++)
        {
            // Hidden blocks skip everything below, so their grids are never bound and their labels
            // keep the markup's text.
            if (i >= rsEmpregados.Rows.Count)
            {
                pnlBlocos[i].Visible = false;
                continue;
            }
            DataRow rsEmpregado = rsEmpregados.Rows[i];
            lblTitulos[i].Text = rsEmpregado["NumeroEmpregado"] + " - " + rsEmpregado["Nome"];
            // The three ? placeholders are positional, so the values must stay in the order
            // NumeroEmpregado, start, end. Both date bounds are inclusive. Rows come back sorted
            // by date and then DataInicio, and dbo.DiaSemana gives the weekday column from
            // DatePart(dw, Data).
            grdBlocos[i].DataSource = LigacaoFastOLEDB.FastExecReader("SELECT Data, dbo.DiaSemana(DatePart(dw, Data)) As DiaSemana, TipoHora, Horas FROM HorasEmpregado WHERE NumeroEmpregado=? And Data>=? And Data<=? ORDER BY Data, DataInicio",
                rsEmpregado["NumeroEmpregado"], dtDataInicio, dtDataFim);
            // DataBind raises RowDataBound once per row. So the grid must already carry its
            // handler through the property setter when this runs, or the rows stay unformatted.
            grdBlocos[i].DataBind();
            // Index 0 is block 11, whose header arrays hold null. Skipping it avoids writing to
            // those null entries, so only blocks 12 onward get the title, image, company name and
            // time stamp.
            if (i > 0)
            {
                lbl_Titulos[i].Text = strTitulo;
                // Every header block gets the same app-relative image; the tilde is resolved from
                // the application root.
                imgCabecalhos[i].ImageUrl = "~/imagens/vazio.gif";
                lblEmpresas[i].Text = strNomeEmpresa;
                lblCronosBlocos[i].Text = DateAndTime.Now.ToString("dd-MM-yyyy HH:mm");
            }
        }
    }

    /// <summary>
    /// Styles a data row of any block's grid: the date as dd-MM-yyyy, the hours as h:mm, and the
    /// absence rows (TipoHora 1) in red.
    /// </summary>
    private void FormatarLinha(GridViewRow linha)
    {
        // Header, footer and pager rows have no DataItem from the table, so only data rows are
        // styled.
        if (linha.RowType != DataControlRowType.DataRow)
            return;
        // DataItem is a DataRowView because the grids are bound to a DataTable from
        // FastExecReader. Binding a different source type would make this cast throw.
        DataRowView rs = (DataRowView)linha.DataItem;
        // The Horas column must come back as a TimeSpan. Any other type throws
        // InvalidCastException here and stops the bind.
        TimeSpan tsHoras = (TimeSpan)rs["Horas"];
        // Assumes the grid's first cell shows Data. This replaces its text with the date part
        // only, as dd-MM-yyyy.
        linha.Cells[0].Text = Convert.ToDateTime(rs["Data"]).ToString("dd-MM-yyyy");
        // Assumes the fourth cell shows Horas. Hours is the hour component (0 to 23) and days are
        // not added; minutes are padded, so 8 hours 5 minutes shows as 8:05.
        linha.Cells[3].Text = tsHoras.Hours + ":" + tsHoras.Minutes.ToString("00");
        // Only TipoHora equal to 1 turns the row red, and the colour applies to every cell of the
        // row. Other values keep the default colour.
        if (Convert.ToInt32(rs["TipoHora"]) == 1)
            linha.ForeColor = Color.Red;
    }

    /// <summary>
    /// Each numbered handler only forwards e.Row to FormatarLinha. Change the formatting there and
    /// it applies to all 22 grids at once.
    /// </summary>
    protected void grdDados11_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados12_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados13_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados14_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados15_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados16_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados17_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados18_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados19_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados20_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados21_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    /// <summary>
    /// From block 22 on, the same forwarding applies. A handler only runs if a grid's RowDataBound
    /// is wired to it.
    /// </summary>
    protected void grdDados22_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados23_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados24_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados25_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados26_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados27_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados28_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados29_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados30_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    protected void grdDados31_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }

    /// <summary>
    /// Handler for the last block, index 21 in Imprimir's arrays. It is reached only when at least
    /// 22 employees match the filter.
    /// </summary>
    protected void grdDados32_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        FormatarLinha(e.Row);
    }
}
