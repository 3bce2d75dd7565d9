/// <summary>
/// relatorios_rptPontoEmpPagina class.
/// </summary>
public partial class relatorios_rptPontoEmpPagina : global::System.Web.UI.Page {
    
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa22;
    private global::System.Web.UI.WebControls.Label _lblCronos22;
    private global::System.Web.UI.WebControls.Label _lblTitulo22;
    private global::System.Web.UI.WebControls.GridView _grdDados22;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado22;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo23;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho23;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa23;
    private global::System.Web.UI.WebControls.Label _lblCronos23;
    private global::System.Web.UI.WebControls.Label _lblTitulo23;
    private global::System.Web.UI.WebControls.GridView _grdDados23;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado23;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo24;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho24;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa24;
    private global::System.Web.UI.WebControls.Label _lblCronos24;
    private global::System.Web.UI.WebControls.Label _lblTitulo24;
    private global::System.Web.UI.WebControls.GridView _grdDados24;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado24;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo25;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho25;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa25;
    private global::System.Web.UI.WebControls.Label _lblCronos25;
    private global::System.Web.UI.WebControls.Label _lblTitulo25;
    private global::System.Web.UI.WebControls.GridView _grdDados25;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado25;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo26;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho26;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa26;
    private global::System.Web.UI.WebControls.Label _lblCronos26;
    private global::System.Web.UI.WebControls.Label _lblTitulo26;
    private global::System.Web.UI.WebControls.GridView _grdDados26;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado26;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo27;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho27;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa27;
    private global::System.Web.UI.WebControls.Label _lblCronos27;
    private global::System.Web.UI.WebControls.Label _lblTitulo27;
    private global::System.Web.UI.WebControls.GridView _grdDados27;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado27;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo28;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho28;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa28;
    private global::System.Web.UI.WebControls.Label _lblCronos28;
    private global::System.Web.UI.WebControls.Label _lblTitulo28;
    private global::System.Web.UI.WebControls.GridView _grdDados28;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado28;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo29;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho29;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa29;
    private global::System.Web.UI.WebControls.Label _lblCronos29;
    private global::System.Web.UI.WebControls.Label _lblTitulo29;
    private global::System.Web.UI.WebControls.GridView _grdDados29;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado29;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo30;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho30;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa30;
    private global::System.Web.UI.WebControls.Label _lblCronos30;
    private global::System.Web.UI.WebControls.Label _lblTitulo30;
    private global::System.Web.UI.WebControls.GridView _grdDados30;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado30;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo31;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho31;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa31;
    private global::System.Web.UI.WebControls.Label _lblCronos31;
    private global::System.Web.UI.WebControls.Label _lblTitulo31;
    private global::System.Web.UI.WebControls.GridView _grdDados31;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado31;
    private global::System.Web.UI.WebControls.Label _lbl_Titulo32;
    private global::System.Web.UI.WebControls.Image _ImgCabecalho32;
    private global::System.Web.UI.WebControls.Label _lblNomeEmpresa32;
    private global::System.Web.UI.WebControls.Label _lblCronos32;
    private global::System.Web.UI.WebControls.Label _lblTitulo32;
    private global::System.Web.UI.WebControls.GridView _grdDados32;
    private global::System.Web.UI.WebControls.Panel _pnlNumeroEmpregado32;
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa22 {
        get {
            return this._lblNomeEmpresa22;
        }
        set {
            this._lblNomeEmpresa22 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos22 {
        get {
            return this._lblCronos22;
        }
        set {
            this._lblCronos22 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo22 {
        get {
            return this._lblTitulo22;
        }
        set {
            this._lblTitulo22 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados22 {
        get {
            return this._grdDados22;
        }
        set {
            if (this._grdDados22 != null) {
                this._grdDados22.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados22_RowDataBound);
            }
            this._grdDados22 = value;
            if (this._grdDados22 != null) {
                this._grdDados22.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados22_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado22 {
        get {
            return this._pnlNumeroEmpregado22;
        }
        set {
            this._pnlNumeroEmpregado22 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo23 {
        get {
            return this._lbl_Titulo23;
        }
        set {
            this._lbl_Titulo23 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho23 {
        get {
            return this._ImgCabecalho23;
        }
        set {
            this._ImgCabecalho23 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa23 {
        get {
            return this._lblNomeEmpresa23;
        }
        set {
            this._lblNomeEmpresa23 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos23 {
        get {
            return this._lblCronos23;
        }
        set {
            this._lblCronos23 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo23 {
        get {
            return this._lblTitulo23;
        }
        set {
            this._lblTitulo23 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados23 {
        get {
            return this._grdDados23;
        }
        set {
            if (this._grdDados23 != null) {
                this._grdDados23.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados23_RowDataBound);
            }
            this._grdDados23 = value;
            if (this._grdDados23 != null) {
                this._grdDados23.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados23_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado23 {
        get {
            return this._pnlNumeroEmpregado23;
        }
        set {
            this._pnlNumeroEmpregado23 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo24 {
        get {
            return this._lbl_Titulo24;
        }
        set {
            this._lbl_Titulo24 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho24 {
        get {
            return this._ImgCabecalho24;
        }
        set {
            this._ImgCabecalho24 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa24 {
        get {
            return this._lblNomeEmpresa24;
        }
        set {
            this._lblNomeEmpresa24 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos24 {
        get {
            return this._lblCronos24;
        }
        set {
            this._lblCronos24 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo24 {
        get {
            return this._lblTitulo24;
        }
        set {
            this._lblTitulo24 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados24 {
        get {
            return this._grdDados24;
        }
        set {
            if (this._grdDados24 != null) {
                this._grdDados24.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados24_RowDataBound);
            }
            this._grdDados24 = value;
            if (this._grdDados24 != null) {
                this._grdDados24.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados24_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado24 {
        get {
            return this._pnlNumeroEmpregado24;
        }
        set {
            this._pnlNumeroEmpregado24 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo25 {
        get {
            return this._lbl_Titulo25;
        }
        set {
            this._lbl_Titulo25 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho25 {
        get {
            return this._ImgCabecalho25;
        }
        set {
            this._ImgCabecalho25 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa25 {
        get {
            return this._lblNomeEmpresa25;
        }
        set {
            this._lblNomeEmpresa25 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos25 {
        get {
            return this._lblCronos25;
        }
        set {
            this._lblCronos25 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo25 {
        get {
            return this._lblTitulo25;
        }
        set {
            this._lblTitulo25 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados25 {
        get {
            return this._grdDados25;
        }
        set {
            if (this._grdDados25 != null) {
                this._grdDados25.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados25_RowDataBound);
            }
            this._grdDados25 = value;
            if (this._grdDados25 != null) {
                this._grdDados25.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados25_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado25 {
        get {
            return this._pnlNumeroEmpregado25;
        }
        set {
            this._pnlNumeroEmpregado25 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo26 {
        get {
            return this._lbl_Titulo26;
        }
        set {
            this._lbl_Titulo26 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho26 {
        get {
            return this._ImgCabecalho26;
        }
        set {
            this._ImgCabecalho26 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa26 {
        get {
            return this._lblNomeEmpresa26;
        }
        set {
            this._lblNomeEmpresa26 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos26 {
        get {
            return this._lblCronos26;
        }
        set {
            this._lblCronos26 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo26 {
        get {
            return this._lblTitulo26;
        }
        set {
            this._lblTitulo26 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados26 {
        get {
            return this._grdDados26;
        }
        set {
            if (this._grdDados26 != null) {
                this._grdDados26.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados26_RowDataBound);
            }
            this._grdDados26 = value;
            if (this._grdDados26 != null) {
                this._grdDados26.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados26_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado26 {
        get {
            return this._pnlNumeroEmpregado26;
        }
        set {
            this._pnlNumeroEmpregado26 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo27 {
        get {
            return this._lbl_Titulo27;
        }
        set {
            this._lbl_Titulo27 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho27 {
        get {
            return this._ImgCabecalho27;
        }
        set {
            this._ImgCabecalho27 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa27 {
        get {
            return this._lblNomeEmpresa27;
        }
        set {
            this._lblNomeEmpresa27 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos27 {
        get {
            return this._lblCronos27;
        }
        set {
            this._lblCronos27 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo27 {
        get {
            return this._lblTitulo27;
        }
        set {
            this._lblTitulo27 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados27 {
        get {
            return this._grdDados27;
        }
        set {
            if (this._grdDados27 != null) {
                this._grdDados27.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados27_RowDataBound);
            }
            this._grdDados27 = value;
            if (this._grdDados27 != null) {
                this._grdDados27.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados27_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado27 {
        get {
            return this._pnlNumeroEmpregado27;
        }
        set {
            this._pnlNumeroEmpregado27 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo28 {
        get {
            return this._lbl_Titulo28;
        }
        set {
            this._lbl_Titulo28 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho28 {
        get {
            return this._ImgCabecalho28;
        }
        set {
            this._ImgCabecalho28 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa28 {
        get {
            return this._lblNomeEmpresa28;
        }
        set {
            this._lblNomeEmpresa28 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos28 {
        get {
            return this._lblCronos28;
        }
        set {
            this._lblCronos28 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo28 {
        get {
            return this._lblTitulo28;
        }
        set {
            this._lblTitulo28 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados28 {
        get {
            return this._grdDados28;
        }
        set {
            if (this._grdDados28 != null) {
                this._grdDados28.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados28_RowDataBound);
            }
            this._grdDados28 = value;
            if (this._grdDados28 != null) {
                this._grdDados28.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados28_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado28 {
        get {
            return this._pnlNumeroEmpregado28;
        }
        set {
            this._pnlNumeroEmpregado28 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo29 {
        get {
            return this._lbl_Titulo29;
        }
        set {
            this._lbl_Titulo29 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho29 {
        get {
            return this._ImgCabecalho29;
        }
        set {
            this._ImgCabecalho29 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa29 {
        get {
            return this._lblNomeEmpresa29;
        }
        set {
            this._lblNomeEmpresa29 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos29 {
        get {
            return this._lblCronos29;
        }
        set {
            this._lblCronos29 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo29 {
        get {
            return this._lblTitulo29;
        }
        set {
            this._lblTitulo29 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados29 {
        get {
            return this._grdDados29;
        }
        set {
            if (this._grdDados29 != null) {
                this._grdDados29.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados29_RowDataBound);
            }
            this._grdDados29 = value;
            if (this._grdDados29 != null) {
                this._grdDados29.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados29_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado29 {
        get {
            return this._pnlNumeroEmpregado29;
        }
        set {
            this._pnlNumeroEmpregado29 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo30 {
        get {
            return this._lbl_Titulo30;
        }
        set {
            this._lbl_Titulo30 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho30 {
        get {
            return this._ImgCabecalho30;
        }
        set {
            this._ImgCabecalho30 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa30 {
        get {
            return this._lblNomeEmpresa30;
        }
        set {
            this._lblNomeEmpresa30 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos30 {
        get {
            return this._lblCronos30;
        }
        set {
            this._lblCronos30 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo30 {
        get {
            return this._lblTitulo30;
        }
        set {
            this._lblTitulo30 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados30 {
        get {
            return this._grdDados30;
        }
        set {
            if (this._grdDados30 != null) {
                this._grdDados30.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados30_RowDataBound);
            }
            this._grdDados30 = value;
            if (this._grdDados30 != null) {
                this._grdDados30.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados30_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado30 {
        get {
            return this._pnlNumeroEmpregado30;
        }
        set {
            this._pnlNumeroEmpregado30 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo31 {
        get {
            return this._lbl_Titulo31;
        }
        set {
            this._lbl_Titulo31 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho31 {
        get {
            return this._ImgCabecalho31;
        }
        set {
            this._ImgCabecalho31 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa31 {
        get {
            return this._lblNomeEmpresa31;
        }
        set {
            this._lblNomeEmpresa31 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos31 {
        get {
            return this._lblCronos31;
        }
        set {
            this._lblCronos31 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo31 {
        get {
            return this._lblTitulo31;
        }
        set {
            this._lblTitulo31 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados31 {
        get {
            return this._grdDados31;
        }
        set {
            if (this._grdDados31 != null) {
                this._grdDados31.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados31_RowDataBound);
            }
            this._grdDados31 = value;
            if (this._grdDados31 != null) {
                this._grdDados31.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados31_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado31 {
        get {
            return this._pnlNumeroEmpregado31;
        }
        set {
            this._pnlNumeroEmpregado31 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lbl_Titulo32 {
        get {
            return this._lbl_Titulo32;
        }
        set {
            this._lbl_Titulo32 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Image ImgCabecalho32 {
        get {
            return this._ImgCabecalho32;
        }
        set {
            this._ImgCabecalho32 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblNomeEmpresa32 {
        get {
            return this._lblNomeEmpresa32;
        }
        set {
            this._lblNomeEmpresa32 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblCronos32 {
        get {
            return this._lblCronos32;
        }
        set {
            this._lblCronos32 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Label lblTitulo32 {
        get {
            return this._lblTitulo32;
        }
        set {
            this._lblTitulo32 = value;
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.GridView grdDados32 {
        get {
            return this._grdDados32;
        }
        set {
            if (this._grdDados32 != null) {
                this._grdDados32.RowDataBound -= new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados32_RowDataBound);
            }
            this._grdDados32 = value;
            if (this._grdDados32 != null) {
                this._grdDados32.RowDataBound += new global::System.Web.UI.WebControls.GridViewRowEventHandler(this.grdDados32_RowDataBound);
            }
        }
    }
    
    protected virtual global::System.Web.UI.WebControls.Panel pnlNumeroEmpregado32 {
        get {
            return this._pnlNumeroEmpregado32;
        }
        set {
            this._pnlNumeroEmpregado32 = value;
        }
    }
}
