using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Security.Cryptography;
using System.Data.SqlClient;
using System.Drawing;

public partial class relatorios_rptPontoEmpPagina : System.Web.UI.Page
{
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

    protected virtual System.Web.UI.WebControls.Panel pnlNumeroEmpregado12
    {
        get { return _pnlNumeroEmpregado12; }
        set { _pnlNumeroEmpregado12 = value; }
    }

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
}
