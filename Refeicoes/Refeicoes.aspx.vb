Imports LordaVex

Partial Public Class Refeicoes
    Inherits System.Web.UI.Page

    Protected WithEvents grdDados As System.Web.UI.WebControls.GridView
    Protected WithEvents RotuloGrelha As System.Web.UI.WebControls.Label
    Protected WithEvents cboGrelha As System.Web.UI.WebControls.DropDownList
    Protected WithEvents RotuloLinhasPagina As System.Web.UI.WebControls.Label
    Protected WithEvents txtLinhasPagina As System.Web.UI.WebControls.TextBox
    Protected WithEvents RotuloPaginacaoPosicao As System.Web.UI.WebControls.Label
    Protected WithEvents cboPaginacaoPosicao As System.Web.UI.WebControls.DropDownList
    Protected WithEvents RotuloPaginacaoTipo As System.Web.UI.WebControls.Label
    Protected WithEvents cboPaginacaoTipo As System.Web.UI.WebControls.DropDownList
    Protected WithEvents btnGravarOpoes As System.Web.UI.WebControls.ImageButton
    Protected WithEvents pnlOpcoesRodape As System.Web.UI.WebControls.Panel
    Protected WithEvents btnExcel As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnWord As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnImprimir As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblAccao As System.Web.UI.WebControls.Label
    Protected WithEvents pnlBotoes As System.Web.UI.WebControls.Panel
    Protected WithEvents pnlFiltros As System.Web.UI.WebControls.Panel
    Protected WithEvents txtFiltro As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFiltroValor1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFiltroValor2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFiltroValor3 As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFiltroValor4 As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFiltroValor5 As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFiltroValor6 As System.Web.UI.WebControls.TextBox
    Protected WithEvents grdDadosRefeicoesUtente As System.Web.UI.WebControls.GridView
    Protected WithEvents pnlEditRefeicao As System.Web.UI.WebControls.Panel
    Protected WithEvents RotuloRefeicoes As System.Web.UI.WebControls.Label
    Protected WithEvents RotuloRefeicao As System.Web.UI.WebControls.Label
    Protected WithEvents RotuloProximaRefeicao As System.Web.UI.WebControls.Label
    Protected WithEvents RotuloDataProximaRefeicao As System.Web.UI.WebControls.Label
    Protected WithEvents txtDataProximaRefeicao As System.Web.UI.WebControls.TextBox
    Protected WithEvents cboTabela As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtTabelaAuxiliarCodigo As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtTabelaAuxiliarDescricao As System.Web.UI.WebControls.TextBox
    Protected WithEvents pnlTabelasAuxiliares As System.Web.UI.WebControls.Panel
    Protected WithEvents lnkTabelaAuxiliarGravar As System.Web.UI.WebControls.LinkButton
    Protected WithEvents btnTabelaAuxiliarNovoFiltro As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnTabelaAuxiliarAlterarFiltro As System.Web.UI.WebControls.ImageButton
    Protected WithEvents RotuloOrdenacao As System.Web.UI.WebControls.Label
    Protected WithEvents cboCampo1Ordenacao As System.Web.UI.WebControls.DropDownList
    Protected WithEvents grdDadosTabelasAuxiliares As System.Web.UI.WebControls.GridView
    Protected WithEvents grdDadosOpcoesFiltros As System.Web.UI.WebControls.GridView
    Protected WithEvents grdDadosOpcoesFiltrosCampos As System.Web.UI.WebControls.GridView
    Protected WithEvents RotuloTabelaAuxiliarCodigo As System.Web.UI.WebControls.Label

    ''' <summary>
    ''' A second permission object, sharing the same login, checked against option 63 for the
    ''' auxiliary-tables part of the page.
    ''' </summary>
    Private permissoesTabelasAuxiliares As New LordaVex.Classes.Permissoes
    Private strCodigoVerba As String
    Private strDescricaoVerba As String
    Private iColunasEspeciais As Integer
    Private PermissoesPorCC As Boolean
    Private StrCampoCentroCusto As String
    ''' <summary>
    ''' Query text built by CarregaGrelha. strSqlCom and the two export strings are handed to
    ''' LordaVex.Relatorios at the end of that method.
    ''' </summary>
    Private strSql As String
    Private strSqlCom As String
    Private iFiltro As Integer
    Private strSqlFiltro As String
    Private strSqlExportacao As String
    Private strSqlExportacaoHeader As String

    ''' <summary>
    ''' login.getLogin must run first, because both permission objects take that login before their
    ''' VerificaPermissao calls. Every handler later reads the flags they expose.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        login.getLogin("")
        permissoes.Login = login
        permissoesTabelasAuxiliares.Login = login
        permissoes.VerificaPermissao(217, "")
        permissoesTabelasAuxiliares.VerificaPermissao(63, "")
        ' The Excel and Word buttons show only when the "Ler" check succeeds for options 100 and
        ' 102.
        btnExcel.Visible = permissoes.VerificaPermissao(100, "Ler")
        btnWord.Visible = permissoes.VerificaPermissao(102, "Ler")

        ' Appending "" turns a null scalar into "", so Val yields 0. An ImprimirLogo setting of 3
        ' or more makes the print button open in a new window.
        If Val(LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecScalar("Select sisConfiguracaoGeral.ImprimirLogo From sisConfiguracaoGeral Where sisConfiguracaoGeral.Codigo=1") & "") >= 3 Then
            btnImprimir.OnClientClick = "target='_blank'"
        End If

        ' Hidden at the start of each request, so a message shows only on the request that set it.
        lblMsg.Visible = False

        ' Initial setup runs on the first request only. Postbacks rely on view state and the event
        ' handlers.
        If Not Me.Page.IsPostBack Then
            If permissoes.Executar Then
                Dim intCodigoFiltro As Integer = 0
                Dim intLinhasPagina As Integer

                ' When the user may alter records and acc=e, keeps the three edit parameters from
                ' the query string, joined by ';'.
                If permissoes.Alterar AndAlso Request("acc") = "e" Then
                    lblAccao.Text = Request("EmpregadoEdicao") & ";" & Request("AnoEdicao") & ";" & Request("SaldoInicialEdicao")
                End If

                ' Both branches load the filter combo with code 0, the blank entry, so no filter
                ' starts selected.
                If Val(Request("EmpregadoEdicao")) = 0 Then
                    intCodigoFiltro = 0
                    CarregaCombosFiltros(intCodigoFiltro)
                Else
                    CarregaCombosFiltros(intCodigoFiltro)
                End If

                ' Page size comes from the user's saved row for filter 0, where 0 means none. It
                ' then falls back to menu option 412's setting, and finally to 20. Example: with
                ' no saved row and no value for 412, the grid shows 20 rows per page.
                intLinhasPagina = CInt(LordaVex.FuncoesWeb.LerCampoTabela("OpcoesFiltrosLinhasValores", _
                                                                          "LinhasPagina", _
                                                                          "OpcoesFiltrosLinhasValores.Filtro = " & intCodigoFiltro & " And OpcoesFiltrosLinhasValores.NumeroEmpregado=" & System.Web.HttpContext.Current.Session("NumeroEmpregado"), _
                                                                          "0"))
                If intLinhasPagina = 0 Then
                    intLinhasPagina = CInt(LordaVex.FuncoesWeb.LerCampoTabela("FixaOpcoesMenus", "LinhasPagina", "OpcaoMenu=412", "20"))
                End If

                txtLinhasPagina.Text = CStr(intLinhasPagina)
                grdDados.PageSize = intLinhasPagina

                ' EmpregadoEdicao decides whether the grid shows one employee or every row in the
                ' user's scope.
                CarregaGrelha(CLng(Val(Request("EmpregadoEdicao"))), CInt(Request("AnoEdicao")), False)
            Else
                lblMsg.ForeColor = System.Drawing.Color.Blue
                lblMsg.Text = "Aviso: Não tem permissão para executar esta opção."
                lblMsg.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the main listing of meal records and applies the same user scoping as
    ''' CarregaComboUtente. It then narrows to one employee or applies a saved filter, binds
    ''' grdDados and registers the SQL for reports. Errors go to lblMsg and leave the grid as it
    ''' was.
    ''' </summary>
    Private Sub CarregaGrelha(ByVal lngNumeroEmpregado As Long, _
                              ByVal intAno As Integer, _
                              ByVal blnPesquisar As Boolean)

        Dim dtDadosGrelha As New DataTable

        Dim OLE As New DAL.OLEDB.LigacaoOLEDB

        Dim strCampoEspecial1 As String
        Dim strCampoEspecial2 As String

        Try
            strCodigoVerba = ""
            strDescricaoVerba = ""

            grdDados.Columns(1).Visible = False

            strCampoEspecial2 = ""

            strCampoEspecial1 = ""
            iColunasEspeciais = 0


            ' True only when the user has cost-centre rows and permissoes.Pessoal does not limit
            ' them to their own record.
            PermissoesPorCC = CStr(LordaVex.FuncoesWeb.LerCampoTabela("PessoalCentrosCusto", _
                                                                        "CentroCusto", _
                                                                        "NumeroEmpregado=" & login.NumeroEmpregado, "")) <> "" And Not permissoes.Pessoal

            ' Produces the code, '-' and the description, so centre A1 described as Kitchen
            ' becomes 'A1-Kitchen'. A null centre matches no Case branch, so the column comes out
            ' null.
            StrCampoCentroCusto = " Pessoal.CentroCusto + Case When Not Pessoal.CentroCusto Is Null Then '-' + (Select Descricao From CentroCusto Where CentroCusto= Pessoal.CentroCusto ) End As CentroCusto,"

            ' Situacao is derived in priority order: nonzero Efectuada gives 'Efectuada', else
            ' nonzero Anulada gives 'Anulada', else 'Marcada'. The outer joins keep records with
            ' no course data. The inner joins require a matching employee, meal and meal type.
            ' dbo.DiaSemana receives the weekday number from DATEPART(dw).
            strSql = "SELECT RefeicoesUtente.NumeroEmpregado As Utente, Pessoal.Nome," & StrCampoCentroCusto & " dbo.DiaSemana(datePart(dw,RefeicoesUtente.DataHora)) As DiaRegisto, RefeicoesUtente.DataHora, dbo.DiaSemana(datePart(dw,RefeicoesUtente.Data)) As DiaRefeicao, RefeicoesUtente.Data, Refeicoes.Descricao As DescRefeicao, Case When RefeicoesUtente.Efectuada<>0 Then 'Efectuada' Else Case When RefeicoesUtente.Anulada<>0 Then 'Anulada' Else 'Marcada' End End As Situacao, FixaTipoRefeicao.Descricao As DescTipoRefeicao, RefeicoesUtente.TipoRefeicao, FixaTipoRefeicao.Descricao As DescTipoRefeicao" & _
                    " FROM Refeicoes INNER JOIN (Pessoal INNER JOIN (FixaTipoRefeicao INNER JOIN (Cursos RIGHT JOIN (CursosAccoes RIGHT JOIN (RefeicoesUtente LEFT JOIN PessoalMelletia ON RefeicoesUtente.NumeroEmpregado = PessoalMelletia.NumeroEmpregado) ON (CursosAccoes.Accao = PessoalMelletia.Accao) AND (CursosAccoes.Curso = PessoalMelletia.Curso)) ON Cursos.Curso = CursosAccoes.Curso) ON FixaTipoRefeicao.TipoRefeicao = RefeicoesUtente.TipoRefeicao) ON Pessoal.NumeroEmpregado = RefeicoesUtente.NumeroEmpregado) ON Refeicoes.Refeicao = RefeicoesUtente.Refeicao"


            strSqlCom = strSql

            If permissoes.Pessoal Then
                strSql &= " WHERE RefeicoesUtente.NumeroEmpregado=" & login.NumeroEmpregado
                strSqlCom &= " WHERE RefeicoesUtente.NumeroEmpregado=" & login.NumeroEmpregado
            Else
                If PermissoesPorCC Then
                    strSql &= " WHERE (Pessoal.CentroCusto In (Select PessoalCentrosCusto.CentroCusto From PessoalCentrosCusto Where PessoalCentrosCusto.NumeroEmpregado =" & login.NumeroEmpregado & ")" & IIf(permissoes.NotPessoal, "", " Or Pessoal.NumeroEmpregado = " & login.NumeroEmpregado) & ")"
                    strSqlCom &= " WHERE (Pessoal.CentroCusto In (Select PessoalCentrosCusto.CentroCusto From PessoalCentrosCusto Where PessoalCentrosCusto.NumeroEmpregado =" & login.NumeroEmpregado & ")" & IIf(permissoes.NotPessoal, "", " Or Pessoal.NumeroEmpregado = " & login.NumeroEmpregado) & ")"
                Else
                    ' WHERE 1=1 lets every later condition be appended with " And ", whichever
                    ' branch ran.
                    strSql &= " WHERE 1=1"
                    strSqlCom &= " WHERE 1=1"
                End If
            End If

            If lngNumeroEmpregado <> 0 Then
                strSql &= " And RefeicoesUtente.NumeroEmpregado=" & lngNumeroEmpregado
                strSqlCom &= " And RefeicoesUtente.NumeroEmpregado=" & lngNumeroEmpregado
            End If

            Dim strFiltro() As String
            iFiltro = 0
            ' ReDim(6) gives indexes 0 to 6. CriaFiltro receives the six values in slots 1 to 6,
            ' and slot 0 stays empty.
            ReDim strFiltro(6)

            ' The saved filter applies only to the unscoped listing, never when one employee was
            ' requested.
            If lngNumeroEmpregado = 0 Then
                strSqlFiltro = ""
                If txtFiltro.Text <> "" Then
                    strFiltro(1) = txtFiltroValor1.Text
                    strFiltro(2) = txtFiltroValor2.Text
                    strFiltro(3) = txtFiltroValor3.Text
                    strFiltro(4) = txtFiltroValor4.Text
                    strFiltro(5) = txtFiltroValor5.Text
                    strFiltro(6) = txtFiltroValor6.Text

                    strSqlFiltro = FuncoesWeb.CriaFiltro(CInt(txtFiltro.Text), strFiltro, "", "")

                    If strSqlFiltro <> "" Then
                        ' Several joined tables have a NumeroEmpregado column, so the bare name is
                        ' qualified. The surrounding spaces keep already qualified names such as
                        ' Pessoal.NumeroEmpregado from matching.
                        strSqlFiltro = LordaVex.FuncoesWeb.StrTran(strSqlFiltro, " NumeroEmpregado ", " RefeicoesUtente.NumeroEmpregado ", 0, 0)

                        ' Filters use #date# delimiters. When the connection string names the
                        ' sqloledb provider, these are turned into single quotes.
                        If InStr(LordaVex.FuncoesWeb.LerWebConfig("ConnStr"), "sqloledb") <> 0 Then
                            strSqlFiltro = LordaVex.FuncoesWeb.StrTran(strSqlFiltro, "#", "'", 0, 0)
                        End If
                    End If
                End If
            End If

            If strSqlFiltro <> "" Then
                strSql &= " And " & strSqlFiltro
                strSqlCom &= " And " & strSqlFiltro
            End If

            ' Rows are grouped by course and action, then ordered by employee and meal date.
            strSql &= " Order By PessoalMelletia.Curso, PessoalMelletia.Accao, RefeicoesUtente.NumeroEmpregado, RefeicoesUtente.Data"
            strSqlExportacao = strSql


            strSqlExportacaoHeader = ""

            ' strSqlCom is replaced with the full ordered query, so reports use exactly the rows
            ' the grid shows.
            strSqlCom = strSql

            OLE.DataAdapter.SelectCommand.CommandText = strSql
            OLE.DataAdapter.Fill(dtDadosGrelha)
            grdDados.DataSource = dtDadosGrelha
            grdDados.DataBind()

            ' An empty result shows an informational message in blue.
            If dtDadosGrelha.Rows.Count = 0 Then
                lblMsg.ForeColor = System.Drawing.Color.Blue
                lblMsg.Text = "Não existem registos para o filtro indicado"
                lblMsg.Visible = True
            Else
                lblMsg.Visible = False
            End If


            ' Relatorios keeps these for the Excel, Word and print actions. The export header
            ' query is passed as an empty string.
            LordaVex.Relatorios.DefinirSQL(strSqlCom)
            LordaVex.Relatorios.DefinirTitulo("Refeições")
            LordaVex.Relatorios.DefinirSQLExportacaoHeader(strSqlExportacaoHeader)
            LordaVex.Relatorios.DefinirSQLExportacao(strSqlExportacao)

        Catch ex As Exception
            lblMsg.ForeColor = System.Drawing.Color.Red
            lblMsg.Text = "Erro: " & ex.Message
            lblMsg.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Lists today's meal records that are not yet served, for the type selected in
    ''' cboTipoRefeicao, newest first. The local strSql hides the field of the same name, so this
    ''' never replaces the SQL that CarregaGrelha gave to Relatorios. Both branches return the same
    ''' columns in the same order, which other handlers address by cell index.
    ''' </summary>
    Private Sub CarregaGrelhaRefeicoesUtente(ByVal blnMarcacaoRefeicoes As Boolean)

        Dim dtDadosGrelha As New DataTable

        Dim OLE As New DAL.OLEDB.LigacaoOLEDB

        Dim dtDataProximaRefeicao As Date

        Dim dtAux As DateTime
        Dim dtInicioRefeicoes As Date
        Dim dtFimRefeicoes As Date

        Dim strSql As String

        Try
            dtDataProximaRefeicao = LordaVex.FuncoesWeb.LerCampoTabela("SisConfiguracaoGeral", _
                                                    "DataProximaRefeicao", _
                                                    "Codigo=1", _
                                                    CStr(Now))

            PermissoesPorCC = CStr(LordaVex.FuncoesWeb.LerCampoTabela("PessoalCentrosCusto", _
                                                                        "CentroCusto", _
                                                                        "NumeroEmpregado=" & login.NumeroEmpregado, "")) <> "" And Not permissoes.Pessoal

            ' In booking mode, start and end are both Now, so the date range covers today only.
            If blnMarcacaoRefeicoes Then
                dtAux = Now
                dtInicioRefeicoes = dtAux
                dtFimRefeicoes = dtAux
                strSql = "SELECT RefeicoesUtente.NumeroEmpregado, Pessoal.Nome, RefeicoesUtente.TipoRefeicao, RefeicoesUtente.Refeicao, Null As ProximaRefeicao, Refeicoes.Descricao As DescRefeicao, RefeicoesUtente.Data, RefeicoesUtente.DataHora, RefeicoesUtente.Anulada"
                strSql &= " FROM Refeicoes RIGHT JOIN (Pessoal INNER JOIN (FixaTipoRefeicao INNER JOIN RefeicoesUtente ON FixaTipoRefeicao.TipoRefeicao = RefeicoesUtente.TipoRefeicao) ON Pessoal.NumeroEmpregado = RefeicoesUtente.NumeroEmpregado) ON Refeicoes.Refeicao = RefeicoesUtente.Refeicao"
                strSql &= " WHERE RefeicoesUtente.NumeroEmpregado<>0"
                strSql &= " AND RefeicoesUtente.Data>='" & Format(dtInicioRefeicoes, "yyyy-MM-dd") & "'" & " AND RefeicoesUtente.Data<='" & Format(dtFimRefeicoes, "yyyy-MM-dd") & "'"
                ' Val turns an empty type selection into 0, so the grid comes back empty instead
                ' of raising.
                strSql &= " AND RefeicoesUtente.Efectuada=0" & " AND RefeicoesUtente.TipoRefeicao=" & CLng(Val(cboTipoRefeicao.SelectedValue))
                strSql &= " ORDER BY RefeicoesUtente.DataHora DESC, RefeicoesUtente.Data DESC"
            Else
                dtAux = dtDataProximaRefeicao
                dtInicioRefeicoes = dtAux
                dtFimRefeicoes = dtAux

                ' Correlated subquery: for each row, returns the description of a meal the same
                ' employee has on the stored next-meal date. With several matches Top 1 keeps one;
                ' with none the column is null.
                Dim strSqlProximaRefeicao As String = "(SELECT Top 1 Refeicoes.Descricao"
                strSqlProximaRefeicao &= " FROM Refeicoes INNER JOIN RefeicoesUtente As R ON Refeicoes.Refeicao = R.Refeicao"
                strSqlProximaRefeicao &= " WHERE R.NumeroEmpregado=RefeicoesUtente.NumeroEmpregado AND R.Data=(select sisConfiguracaoGeral.DataProximaRefeicao From SisConfiguracaoGeral)) As ProximaRefeicao"

                ' In serving mode the row date is fixed to today, taken from Now.
                strSql = "SELECT RefeicoesUtente.NumeroEmpregado, Pessoal.Nome, RefeicoesUtente.TipoRefeicao, RefeicoesUtente.Refeicao, " _
                        & strSqlProximaRefeicao & ", Refeicoes.Descricao As DescRefeicao, RefeicoesUtente.Data, RefeicoesUtente.DataHora, RefeicoesUtente.Anulada" _
                            & " FROM Refeicoes RIGHT JOIN (Pessoal INNER JOIN (FixaTipoRefeicao INNER JOIN RefeicoesUtente ON FixaTipoRefeicao.TipoRefeicao = RefeicoesUtente.TipoRefeicao) ON Pessoal.NumeroEmpregado = RefeicoesUtente.NumeroEmpregado) ON Refeicoes.Refeicao = RefeicoesUtente.Refeicao" _
                            & " WHERE ((RefeicoesUtente.Data='" & Format(Now, "yyyy-MM-dd") & "') AND ((RefeicoesUtente.Efectuada)=0) AND RefeicoesUtente.TipoRefeicao=" & CLng(Val(cboTipoRefeicao.SelectedValue)) & ")"
                strSql &= " Order By RefeicoesUtente.DataHora DESC"
            End If

            OLE.DataAdapter.SelectCommand.CommandText = strSql
            OLE.DataAdapter.Fill(dtDadosGrelha)
            grdDadosRefeicoesUtente.DataSource = dtDadosGrelha
            grdDadosRefeicoesUtente.DataBind()

        Catch ex As Exception
            lblMsg.ForeColor = System.Drawing.Color.Red
            lblMsg.Text = "Erro: " & ex.Message
            lblMsg.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Shows the meal editor. lblMarcacoes holds "1" for booking mode and "" for serving mode.
    ''' btnConfirmarRefeicao, grdDadosRefeicoesUtente_RowDataBound and
    ''' cboTipoRefeicao_SelectedIndexChanged read it on later postbacks.
    ''' </summary>
    Private Sub CarregaEdicao(ByVal blnMarcacaoRefeicoes As Boolean, _
                              ByVal blnEfectuarRefeicoes As Boolean)

        pnlEditRefeicao.Visible = True
        txtData.Text = Format(Now, "dd-MM-yyyy")

        If blnMarcacaoRefeicoes Then
            RotuloRefeicoes.Text = "Marcação de Refeições"
            RotuloRefeicao.Text = "Refeição:"
            RotuloProximaRefeicao.Visible = False
            cboProximaRefeicao.Visible = False
            RotuloDataProximaRefeicao.Visible = False
            txtDataProximaRefeicao.Visible = False
            lblMarcacoes.Text = "1"
        Else
            RotuloRefeicoes.Text = "Efectuar Refeições"
            RotuloRefeicao.Text = "Refeição p/ hoje:"
            RotuloProximaRefeicao.Visible = True
            cboProximaRefeicao.Visible = True
            RotuloDataProximaRefeicao.Visible = True
            txtDataProximaRefeicao.Visible = True
            ' dataProximaRefeicao recomputes and saves the stored next-meal date each time serving
            ' mode opens.
            txtDataProximaRefeicao.Text = Format(dataProximaRefeicao(), "dd-MM-yyyy")
            lblMarcacoes.Text = ""
        End If

        ' Order matters here: the type combo is bound first because the meal combos and the grid
        ' read its selection.
        CarregaComboTipoRefeicao(blnMarcacaoRefeicoes)
        CarregaComboUtente(lblIndex.Text, 0)
        CarregaComboRefeicao()
        CarregaGrelhaRefeicoesUtente(blnMarcacaoRefeicoes)

    End Sub

    ''' <summary>
    ''' With refrescar False (first opening), the main grid is hidden and the table list rebuilt,
    ''' with Refeicoes selected first. The toolbar is then hidden and the panel shown. With True,
    ''' only the grid for the chosen table is reloaded and the inputs are cleared. In both cases,
    ''' visibility is then set from the chosen table.
    ''' </summary>
    Private Sub CarregaEdicaoTabelasAuxiliares(ByVal refrescar As Boolean)

        If refrescar Then
            If cboTabela.SelectedValue = "OpcoesFiltros" Then
                CarregaGrelhaOpcoesFiltros()
            Else
                CarregaGrelhaTabelasAuxiliares()
            End If
            txtTabelaAuxiliarCodigo.Text = ""
            txtTabelaAuxiliarDescricao.Text = ""
        Else
            grdDados.Visible = False
            CarregaCombosTabelasAuxiliares()
            If cboTabela.SelectedValue = "OpcoesFiltros" Then
                CarregaGrelhaOpcoesFiltros()
            Else
                CarregaGrelhaTabelasAuxiliares()
            End If
            OcultarActivarBotoes(True)
            pnlTabelasAuxiliares.Visible = True
        End If


        lnkTabelaAuxiliarGravar.Visible = cboTabela.SelectedValue <> "OpcoesFiltros"
        btnTabelaAuxiliarNovoFiltro.Visible = cboTabela.SelectedValue = "OpcoesFiltros"
        btnTabelaAuxiliarAlterarFiltro.Visible = cboTabela.SelectedValue = "OpcoesFiltros"


        RotuloOrdenacao.Visible = False
        cboCampo1Ordenacao.Visible = False

        ' Of the three listed tables, this grid shows for Refeicoes and FixaTipoRefeicao. The
        ' filters table uses grdDadosOpcoesFiltros instead.
        grdDadosTabelasAuxiliares.Visible = cboTabela.SelectedValue <> "CentroCusto" And cboTabela.SelectedValue <> "OpcoesFiltros"
        grdDadosOpcoesFiltros.Visible = cboTabela.SelectedValue = "OpcoesFiltros"
        grdDadosOpcoesFiltrosCampos.Visible = False

        ' Hides the filter panel and the field grid while auxiliary tables are edited.
        ' CancelarEdicao brings the filter panel back.
        OpcoesFiltrosCamposEdicao(False, False, 0)

        If cboTabela.SelectedValue = "sisGrupos" Then
        Else
            RotuloTabelaAuxiliarCodigo.Text = "Código:"
        End If

    End Sub

    ''' <summary>
    ''' Employee 0 means the typed filter values are applied.
    ''' </summary>
    Protected Sub Pesquisar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        CarregaGrelha(0, 0, True)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with the same query-string parameters, so the new page comes from the same
    ''' rows.
    ''' </summary>
    Protected Sub grdDados_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdDados.PageIndexChanging
        grdDados.PageIndex = e.NewPageIndex
        CarregaGrelha(CLng(Val(Request("EmpregadoEdicao"))), CInt(Request("AnoEdicao")), False)
    End Sub

    Protected Sub btnTabelasAuxiliares_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        CarregaEdicaoTabelasAuxiliares(False)
    End Sub

    Protected Sub lnkTabelaAuxiliarSair_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CancelarEdicao()
        grdDados.Visible = True
    End Sub

    ''' <summary>
    ''' Returns to the listing: both edit panels are hidden, the toolbar and footer shown, the
    ''' filter panel restored and the field grid hidden.
    ''' </summary>
    Private Sub CancelarEdicao()
        pnlEditRefeicao.Visible = False
        pnlTabelasAuxiliares.Visible = False
        OcultarActivarBotoes(False)
        OpcoesFiltrosCamposEdicao(True, False, 0)
    End Sub

    ''' <summary>
    ''' Lists the filters saved for menu option 217 after a blank code 0, passing the option as a
    ''' query parameter. The chosen code must be in the list, or setting SelectedValue raises.
    ''' </summary>
    Private Sub CarregaCombosFiltros(ByVal intCodigoFiltro As Integer)
        cboGrelha.DataValueField = "Filtro"
        cboGrelha.DataTextField = "Descricao"
        cboGrelha.DataSource = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader("SELECT 0 As Filtro, '' As Descricao UNION SELECT Filtro, Descricao FROM OpcoesFiltros WHERE OpcaoMenu=? ORDER BY Filtro", 217)
        cboGrelha.DataBind()
        cboGrelha.SelectedValue = CStr(intCodigoFiltro)
    End Sub

    Private Sub CarregaGrelhaOpcoesFiltros()
        grdDadosOpcoesFiltros.DataSource = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader("SELECT Filtro, Descricao FROM OpcoesFiltros WHERE OpcaoMenu=? ORDER BY Filtro", 217)
        grdDadosOpcoesFiltros.DataBind()
    End Sub

    ''' <summary>
    ''' Both queries return the same seven column names, padded with Null or 0, so one grid layout
    ''' serves either table. Columns 0 to 3 show only for Refeicoes and the rest only for meal
    ''' types, because (i &lt; 4) = blnRefeicoes is True exactly when both sides agree.
    ''' </summary>
    Private Sub CarregaGrelhaTabelasAuxiliares()
        Dim blnRefeicoes As Boolean = cboTabela.SelectedValue = "Refeicoes"

        For i As Integer = 0 To grdDadosTabelasAuxiliares.Columns.Count - 1
            grdDadosTabelasAuxiliares.Columns(i).Visible = (i < 4) = blnRefeicoes
        Next
        If blnRefeicoes Then
            grdDadosTabelasAuxiliares.DataSource = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader("SELECT Refeicao, Abreviatura, Descricao, TipoRefeicao, 0 As Activo, Null As HoraInicio, Null As HoraFim FROM Refeicoes ORDER BY Refeicao")
        Else
            grdDadosTabelasAuxiliares.DataSource = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader("SELECT Null As Refeicao, Null As Abreviatura, Descricao, TipoRefeicao, Activo, HoraInicio, HoraFim FROM FixaTipoRefeicao ORDER BY TipoRefeicao")
        End If
        grdDadosTabelasAuxiliares.DataBind()
    End Sub

    ''' <summary>
    ''' The list is cleared and rebuilt on each opening, so entries never double.
    ''' </summary>
    Private Sub CarregaCombosTabelasAuxiliares()
        cboTabela.Items.Clear()
        cboTabela.Items.Add(New ListItem("Refeições", "Refeicoes"))
        cboTabela.Items.Add(New ListItem("Tipos de Refeição", "FixaTipoRefeicao"))
        cboTabela.Items.Add(New ListItem("Filtros", "OpcoesFiltros"))
    End Sub

    ''' <summary>
    ''' The toolbar and footer are hidden while an editor panel is open.
    ''' </summary>
    Private Sub OcultarActivarBotoes(ByVal blnOcultar As Boolean)
        pnlBotoes.Visible = Not blnOcultar
        pnlOpcoesRodape.Visible = Not blnOcultar
    End Sub

    ''' <summary>
    ''' The field grid is queried only when it is shown, for the filter code in intFiltro.
    ''' </summary>
    Private Sub OpcoesFiltrosCamposEdicao(ByVal blnFiltros As Boolean, ByVal blnCampos As Boolean, ByVal intFiltro As Integer)
        pnlFiltros.Visible = blnFiltros
        grdDadosOpcoesFiltrosCampos.Visible = blnCampos
        If blnCampos Then
            grdDadosOpcoesFiltrosCampos.DataSource = LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecReader("SELECT Ordem, Campo, Operador, TipoCampo, Valor FROM OpcoesFiltrosCampos WHERE Filtro=? ORDER BY Ordem", intFiltro)
            grdDadosOpcoesFiltrosCampos.DataBind()
        End If
    End Sub

    Protected Sub cboTabela_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTabela.SelectedIndexChanged
        CarregaEdicaoTabelasAuxiliares(True)
    End Sub

    ''' <summary>
    ''' Saves the page size per user and filter: an update runs first, and an insert only when no
    ''' row was updated. Example: "25" with filter 3 updates the row for filter 3 and this user, or
    ''' creates it. Zero or non-numeric input, which Val turns into 0, leaves the size unchanged.
    ''' </summary>
    Protected Sub btnGravarOpoes_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnGravarOpoes.Click
        Dim intFiltro As Integer = CInt(Val(txtFiltro.Text))
        Dim intLinhasPagina As Integer = CInt(Val(txtLinhasPagina.Text))

        If intLinhasPagina > 0 Then
            If LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecNonQuery("UPDATE OpcoesFiltrosLinhasValores SET LinhasPagina=? WHERE Filtro=? And NumeroEmpregado=?", intLinhasPagina, intFiltro, login.NumeroEmpregado) = 0 Then
                LordaVex.DAL.OLEDB.LigacaoFastOLEDB.FastExecNonQuery("INSERT INTO OpcoesFiltrosLinhasValores (Filtro, NumeroEmpregado, LinhasPagina) VALUES (?, ?, ?)", intFiltro, login.NumeroEmpregado, intLinhasPagina)
            End If
            grdDados.PageSize = intLinhasPagina
        End If
        ' The combo values must be member names of PagerPosition and PagerButtons for Enum.Parse
        ' to succeed.
        grdDados.PagerSettings.Position = [Enum].Parse(GetType(PagerPosition), cboPaginacaoPosicao.SelectedValue)
        grdDados.PagerSettings.Mode = [Enum].Parse(GetType(PagerButtons), cboPaginacaoTipo.SelectedValue)
        CarregaGrelha(CLng(Val(Request("EmpregadoEdicao"))), CInt(Request("AnoEdicao")), False)
    End Sub

End Class
