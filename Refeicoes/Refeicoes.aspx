<%@ Page Language="C#" AutoEventWireup="true" Inherits="Refeicoes" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Refeições</title></head>
<body>
    <form id="form1" runat="server">
        <h2>Refeições</h2>
        <asp:Label ID="lblMsg" runat="server" Visible="false" />
        <asp:Label ID="lblAccao" runat="server" Visible="false" />
        <asp:Label ID="lblIndex" runat="server" Text="Nome" Visible="false" />
        <asp:Label ID="lblMarcacoes" runat="server" Visible="false" />
        <asp:Panel ID="pnlFiltros" runat="server">
            Filtro: <asp:TextBox ID="txtFiltro" runat="server" Width="40" />
            Valores: <asp:TextBox ID="txtFiltroValor1" runat="server" Width="80" />
            <asp:TextBox ID="txtFiltroValor2" runat="server" Width="80" />
            <asp:TextBox ID="txtFiltroValor3" runat="server" Width="80" />
            <asp:TextBox ID="txtFiltroValor4" runat="server" Width="80" />
            <asp:TextBox ID="txtFiltroValor5" runat="server" Width="80" />
            <asp:TextBox ID="txtFiltroValor6" runat="server" Width="80" />
        </asp:Panel>
        <asp:Panel ID="pnlBotoes" runat="server">
            <asp:ImageButton ID="btnPesquisar" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Pesquisar" OnClick="Pesquisar_Click" />
            <asp:ImageButton ID="btnMarcacaoRefeicoes" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Marcação de refeições" OnClick="btnMarcacaoRefeicoes_Click" />
            <asp:ImageButton ID="btnEfectuarRefeicoes" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Efectuar refeições" OnClick="btnEfectuarRefeicoes_Click" />
            <asp:ImageButton ID="btnTabelasAuxiliares" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Tabelas auxiliares" OnClick="btnTabelasAuxiliares_Click" />
            <asp:ImageButton ID="btnExcel" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Excel" />
            <asp:ImageButton ID="btnWord" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Word" />
            <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Imprimir" />
        </asp:Panel>

        <asp:Panel ID="pnlEditRefeicao" runat="server" Visible="false">
            <h3><asp:Label ID="RotuloRefeicoes" runat="server" /></h3>
            Tipo de refeição: <asp:DropDownList ID="cboTipoRefeicao" runat="server" AutoPostBack="true" OnSelectedIndexChanged="cboTipoRefeicao_SelectedIndexChanged" />
            Data: <asp:ImageButton ID="btnDiaMenosDia1" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Dia anterior" OnClick="btnDiaMenosDia1_Click" />
            <asp:TextBox ID="txtData" runat="server" Width="80" OnLoad="txtData_Load" />
            <asp:ImageButton ID="btnDiaMaisDia1" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Dia seguinte" OnClick="btnDiaMaisDia1_Click" /><br />
            Utente: <asp:DropDownList ID="cboUtenteRefeicao" runat="server" />
            <asp:ImageButton ID="btnIndex" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Ordenar por nome ou número" OnClick="btnIndex_Click" /><br />
            <asp:Label ID="RotuloRefeicao" runat="server" /> <asp:DropDownList ID="cboRefeicao" runat="server" />
            <asp:Label ID="RotuloProximaRefeicao" runat="server" Text="Próxima refeição:" /> <asp:DropDownList ID="cboProximaRefeicao" runat="server" />
            <asp:Label ID="RotuloDataProximaRefeicao" runat="server" Text="em" /> <asp:TextBox ID="txtDataProximaRefeicao" runat="server" Width="80" ReadOnly="true" /><br />
            <asp:ImageButton ID="btnConfirmarRefeicao" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Confirmar" OnClick="btnConfirmarRefeicao_Click" />
            <asp:LinkButton ID="lnkCancelar" runat="server" Text="Cancelar" OnClick="lnkCancelar_Click" />
            <asp:GridView ID="grdDadosRefeicoesUtente" runat="server" AutoGenerateColumns="false" OnRowDataBound="grdDadosRefeicoes_RowDataBound">
                <Columns>
                    <asp:TemplateField HeaderText="Anular">
                        <ItemTemplate><asp:CheckBox ID="chkRefeicoesAnular" runat="server" AutoPostBack="true" OnCheckedChanged="chkRefeicoesAnular_Clicked" /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="NumeroEmpregado" HeaderText="Nº" />
                    <asp:BoundField DataField="Nome" HeaderText="Nome" />
                    <asp:BoundField DataField="Data" HeaderText="Data" />
                    <asp:BoundField DataField="DescRefeicao" HeaderText="Refeição" />
                    <asp:BoundField DataField="ProximaRefeicao" HeaderText="Próxima refeição" />
                    <asp:BoundField DataField="TipoRefeicao" HeaderText="Tipo" />
                    <asp:BoundField DataField="Refeicao" HeaderText="Código" />
                    <asp:BoundField DataField="DataHora" HeaderText="Data e hora" />
                    <asp:BoundField DataField="Anulada" HeaderText="Anulada" />
                </Columns>
            </asp:GridView>
        </asp:Panel>

        <asp:Panel ID="pnlTabelasAuxiliares" runat="server" Visible="false">
            Tabela: <asp:DropDownList ID="cboTabela" runat="server" AutoPostBack="true" />
            <asp:Label ID="RotuloOrdenacao" runat="server" Text="Ordenação:" /> <asp:DropDownList ID="cboCampo1Ordenacao" runat="server" />
            <asp:Label ID="RotuloTabelaAuxiliarCodigo" runat="server" /> <asp:TextBox ID="txtTabelaAuxiliarCodigo" runat="server" Width="60" />
            Descrição: <asp:TextBox ID="txtTabelaAuxiliarDescricao" runat="server" />
            <asp:LinkButton ID="lnkTabelaAuxiliarGravar" runat="server" Text="Gravar" />
            <asp:ImageButton ID="btnTabelaAuxiliarNovoFiltro" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Novo filtro" />
            <asp:ImageButton ID="btnTabelaAuxiliarAlterarFiltro" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Alterar filtro" />
            <asp:LinkButton ID="lnkTabelaAuxiliarSair" runat="server" Text="Sair" OnClick="lnkTabelaAuxiliarSair_Click" />
            <asp:GridView ID="grdDadosTabelasAuxiliares" runat="server" AutoGenerateColumns="false">
                <Columns>
                    <asp:TemplateField HeaderText="Tipo de refeição">
                        <ItemTemplate><asp:DropDownList ID="dropTipoRefeicao" runat="server" AutoPostBack="true" OnLoad="dropTipoRefeicao_Load" OnSelectedIndexChanged="dropTipoRefeicao_SelectedIndexChanged"
                            SelectedValue='<%# Eval("TipoRefeicao") is DBNull ? null : Eval("TipoRefeicao").ToString() %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="Refeicao" HeaderText="Código" />
                    <asp:BoundField DataField="Abreviatura" HeaderText="Abreviatura" />
                    <asp:BoundField DataField="Descricao" HeaderText="Descrição" />
                    <asp:BoundField DataField="Descricao" HeaderText="Descrição" />
                    <asp:BoundField DataField="HoraInicio" HeaderText="Início" />
                    <asp:BoundField DataField="HoraFim" HeaderText="Fim" />
                    <asp:TemplateField HeaderText="Activo">
                        <ItemTemplate><asp:CheckBox ID="chkTipoRefeicaoActivo" runat="server" AutoPostBack="true" OnCheckedChanged="chkTipoRefeicaoActivo_Clicked" Checked='<%# Convert.ToInt32(Eval("Activo")) != 0 %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="Activo" HeaderText="Estado" />
                    <asp:BoundField DataField="TipoRefeicao" HeaderText="Código" />
                </Columns>
            </asp:GridView>
            <asp:GridView ID="grdDadosOpcoesFiltros" runat="server" AutoGenerateColumns="false">
                <Columns>
                    <asp:BoundField DataField="Filtro" HeaderText="Filtro" />
                    <asp:BoundField DataField="Descricao" HeaderText="Descrição" />
                </Columns>
            </asp:GridView>
            <asp:GridView ID="grdDadosOpcoesFiltrosCampos" runat="server" AutoGenerateColumns="false">
                <Columns>
                    <asp:BoundField DataField="Ordem" HeaderText="Ordem" />
                    <asp:BoundField DataField="Campo" HeaderText="Campo" />
                    <asp:BoundField DataField="Operador" HeaderText="Operador" />
                    <asp:BoundField DataField="TipoCampo" HeaderText="Tipo" />
                    <asp:BoundField DataField="Valor" HeaderText="Valor" />
                </Columns>
            </asp:GridView>
        </asp:Panel>

        <asp:GridView ID="grdDados" runat="server" AutoGenerateColumns="false" AllowPaging="true">
            <Columns>
                <asp:TemplateField><ItemTemplate><%# Container.DataItemIndex + 1 %></ItemTemplate></asp:TemplateField>
                <asp:BoundField DataField="Utente" HeaderText="Nº" />
                <asp:BoundField DataField="Nome" HeaderText="Nome" />
                <asp:BoundField DataField="CentroCusto" HeaderText="Centro de custo" />
                <asp:BoundField DataField="DiaRegisto" HeaderText="Dia do registo" />
                <asp:BoundField DataField="DataHora" HeaderText="Registo" />
                <asp:BoundField DataField="DiaRefeicao" HeaderText="Dia da refeição" />
                <asp:BoundField DataField="Data" HeaderText="Data" />
                <asp:BoundField DataField="DescRefeicao" HeaderText="Refeição" />
                <asp:BoundField DataField="Situacao" HeaderText="Situação" />
                <asp:BoundField DataField="DescTipoRefeicao" HeaderText="Tipo de refeição" />
                <asp:BoundField DataField="TipoRefeicao" HeaderText="Tipo" />
                <asp:BoundField DataField="DescTipoRefeicao1" HeaderText="Tipo de refeição" Visible="false" />
            </Columns>
        </asp:GridView>

        <asp:Panel ID="pnlOpcoesRodape" runat="server">
            <asp:Label ID="RotuloGrelha" runat="server" Text="Filtro:" />
            <asp:DropDownList ID="cboGrelha" runat="server" onchange="document.getElementById('txtFiltro').value=this.value;" />
            <asp:Label ID="RotuloLinhasPagina" runat="server" Text="Linhas por página:" /> <asp:TextBox ID="txtLinhasPagina" runat="server" Width="40" />
            <asp:Label ID="RotuloPaginacaoPosicao" runat="server" Text="Paginação:" />
            <asp:DropDownList ID="cboPaginacaoPosicao" runat="server">
                <asp:ListItem Value="Bottom" Text="Em baixo" />
                <asp:ListItem Value="Top" Text="Em cima" />
                <asp:ListItem Value="TopAndBottom" Text="Em cima e em baixo" />
            </asp:DropDownList>
            <asp:Label ID="RotuloPaginacaoTipo" runat="server" Text="Tipo:" />
            <asp:DropDownList ID="cboPaginacaoTipo" runat="server">
                <asp:ListItem Value="Numeric" Text="Números" />
                <asp:ListItem Value="NextPrevious" Text="Anterior e seguinte" />
                <asp:ListItem Value="NextPreviousFirstLast" Text="Primeira, anterior, seguinte e última" />
                <asp:ListItem Value="NumericFirstLast" Text="Números, primeira e última" />
            </asp:DropDownList>
            <asp:ImageButton ID="btnGravarOpoes" runat="server" ImageUrl="imagens/vazio.gif" AlternateText="Gravar opções" />
        </asp:Panel>
    </form>
</body>
</html>
