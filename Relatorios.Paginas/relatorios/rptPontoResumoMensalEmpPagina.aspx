<%@ Page Language="C#" AutoEventWireup="true" Inherits="relatorios_rptPontoResumoMensalEmpPagina" %>
<!DOCTYPE html>
<html>
<head><title>Resumo Mensal de Ponto</title></head>
<body>
<form id="form1" runat="server">
<asp:Panel ID="pnlNumeroEmpregado48" runat="server" />
<asp:Panel ID="pnlNumeroEmpregado49" runat="server">
<asp:Image ID="ImgCabecalho49" runat="server" /> <asp:Label ID="lblNomeEmpresa49" runat="server" /> <asp:Label ID="lblCronos49" runat="server" />
<h2><asp:Label ID="lblTitulo49" runat="server" /></h2>
<p><asp:Label ID="RotuloEmpregado49" runat="server" Text="Empregado: " /><asp:Label ID="lblNumeroEmpregado49" runat="server" /><asp:Label ID="RotuloSeparador49" runat="server" Text=" - " /><asp:Label ID="lblNome49" runat="server" /><br />
<asp:Label ID="RotuloCentroCusto49" runat="server" Text="Centro de custo: " /><asp:Label ID="lblCentroCusto49" runat="server" /><br />
<asp:Label ID="RotuloOficina49" runat="server" Text="Oficina: " /><asp:Label ID="lblOficina49" runat="server" /><br />
<asp:Label ID="RotuloAdmissao49" runat="server" Text="Admissão: " /><asp:Label ID="lblAdmissao49" runat="server" /></p>
<asp:GridView ID="grdDados49" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
<asp:Panel ID="pnlRodapeTotais49" runat="server">
<asp:Label ID="RotuloHorasPrevistas49" runat="server" Text="Horas previstas: " /><asp:Label ID="lblHorasPrevistas49" runat="server" /><br />
<asp:Label ID="RotuloHorasTrabalhadas49" runat="server" Text="Horas trabalhadas: " /><asp:Label ID="lblHorasTrabalhadas49" runat="server" /><br />
<asp:Label ID="RotuloHorasSaldo49" runat="server" Text="Saldo: " /><asp:Label ID="lblHorasSaldo49" runat="server" />
</asp:Panel>
<asp:GridView ID="grdDadosFaltas49" runat="server" />
<asp:GridView ID="grdDadosExtras49" runat="server" />
<p><asp:Label ID="RotuloTexto49" runat="server" /></p>
<p><asp:Label ID="RotuloAssinatura49" runat="server" /></p>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado50" runat="server">
<asp:Image ID="ImgCabecalho50" runat="server" /> <asp:Label ID="lblNomeEmpresa50" runat="server" /> <asp:Label ID="lblCronos50" runat="server" />
<h2><asp:Label ID="lblTitulo50" runat="server" /></h2>
<p><asp:Label ID="RotuloEmpregado50" runat="server" Text="Empregado: " /><asp:Label ID="lblNumeroEmpregado50" runat="server" /><asp:Label ID="RotuloSeparador50" runat="server" Text=" - " /><asp:Label ID="lblNome50" runat="server" /><br />
<asp:Label ID="RotuloCentroCusto50" runat="server" Text="Centro de custo: " /><asp:Label ID="lblCentroCusto50" runat="server" /><br />
<asp:Label ID="RotuloOficina50" runat="server" Text="Oficina: " /><asp:Label ID="lblOficina50" runat="server" /><br />
<asp:Label ID="RotuloAdmissao50" runat="server" Text="Admissão: " /><asp:Label ID="lblAdmissao50" runat="server" /></p>
<asp:GridView ID="grdDados50" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
<asp:Panel ID="pnlRodapeTotais50" runat="server">
<asp:Label ID="RotuloHorasPrevistas50" runat="server" Text="Horas previstas: " /><asp:Label ID="lblHorasPrevistas50" runat="server" /><br />
<asp:Label ID="RotuloHorasTrabalhadas50" runat="server" Text="Horas trabalhadas: " /><asp:Label ID="lblHorasTrabalhadas50" runat="server" /><br />
<asp:Label ID="RotuloHorasSaldo50" runat="server" Text="Saldo: " /><asp:Label ID="lblHorasSaldo50" runat="server" />
</asp:Panel>
<asp:GridView ID="grdDadosFaltas50" runat="server" />
<asp:GridView ID="grdDadosExtras50" runat="server" />
<p><asp:Label ID="RotuloTexto50" runat="server" /></p>
<p><asp:Label ID="RotuloAssinatura50" runat="server" /></p>
</asp:Panel>
</form>
</body>
</html>
