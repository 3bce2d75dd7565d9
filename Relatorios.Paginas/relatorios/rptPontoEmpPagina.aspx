<%@ Page Language="C#" AutoEventWireup="true" Inherits="relatorios_rptPontoEmpPagina" %>
<!DOCTYPE html>
<html>
<head><title>Registo de Ponto</title></head>
<body>
<form id="form1" runat="server">
<asp:Panel ID="pnlNumeroEmpregado11" runat="server">
<h3><asp:Label ID="lblTitulo11" runat="server" /></h3>
<asp:GridView ID="grdDados11" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado12" runat="server">
<asp:Image ID="ImgCabecalho12" runat="server" /> <asp:Label ID="lblNomeEmpresa12" runat="server" /> <asp:Label ID="lblCronos12" runat="server" />
<h2><asp:Label ID="lbl_Titulo12" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo12" runat="server" /></h3>
<asp:GridView ID="grdDados12" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado13" runat="server">
<asp:Image ID="ImgCabecalho13" runat="server" /> <asp:Label ID="lblNomeEmpresa13" runat="server" /> <asp:Label ID="lblCronos13" runat="server" />
<h2><asp:Label ID="lbl_Titulo13" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo13" runat="server" /></h3>
<asp:GridView ID="grdDados13" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado14" runat="server">
<asp:Image ID="ImgCabecalho14" runat="server" /> <asp:Label ID="lblNomeEmpresa14" runat="server" /> <asp:Label ID="lblCronos14" runat="server" />
<h2><asp:Label ID="lbl_Titulo14" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo14" runat="server" /></h3>
<asp:GridView ID="grdDados14" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado15" runat="server">
<asp:Image ID="ImgCabecalho15" runat="server" /> <asp:Label ID="lblNomeEmpresa15" runat="server" /> <asp:Label ID="lblCronos15" runat="server" />
<h2><asp:Label ID="lbl_Titulo15" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo15" runat="server" /></h3>
<asp:GridView ID="grdDados15" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado16" runat="server">
<asp:Image ID="ImgCabecalho16" runat="server" /> <asp:Label ID="lblNomeEmpresa16" runat="server" /> <asp:Label ID="lblCronos16" runat="server" />
<h2><asp:Label ID="lbl_Titulo16" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo16" runat="server" /></h3>
<asp:GridView ID="grdDados16" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado17" runat="server">
<asp:Image ID="ImgCabecalho17" runat="server" /> <asp:Label ID="lblNomeEmpresa17" runat="server" /> <asp:Label ID="lblCronos17" runat="server" />
<h2><asp:Label ID="lbl_Titulo17" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo17" runat="server" /></h3>
<asp:GridView ID="grdDados17" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado18" runat="server">
<asp:Image ID="ImgCabecalho18" runat="server" /> <asp:Label ID="lblNomeEmpresa18" runat="server" /> <asp:Label ID="lblCronos18" runat="server" />
<h2><asp:Label ID="lbl_Titulo18" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo18" runat="server" /></h3>
<asp:GridView ID="grdDados18" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado19" runat="server">
<asp:Image ID="ImgCabecalho19" runat="server" /> <asp:Label ID="lblNomeEmpresa19" runat="server" /> <asp:Label ID="lblCronos19" runat="server" />
<h2><asp:Label ID="lbl_Titulo19" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo19" runat="server" /></h3>
<asp:GridView ID="grdDados19" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado20" runat="server">
<asp:Image ID="ImgCabecalho20" runat="server" /> <asp:Label ID="lblNomeEmpresa20" runat="server" /> <asp:Label ID="lblCronos20" runat="server" />
<h2><asp:Label ID="lbl_Titulo20" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo20" runat="server" /></h3>
<asp:GridView ID="grdDados20" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado21" runat="server">
<asp:Image ID="ImgCabecalho21" runat="server" /> <asp:Label ID="lblNomeEmpresa21" runat="server" /> <asp:Label ID="lblCronos21" runat="server" />
<h2><asp:Label ID="lbl_Titulo21" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo21" runat="server" /></h3>
<asp:GridView ID="grdDados21" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado22" runat="server">
<asp:Image ID="ImgCabecalho22" runat="server" /> <asp:Label ID="lblNomeEmpresa22" runat="server" /> <asp:Label ID="lblCronos22" runat="server" />
<h2><asp:Label ID="lbl_Titulo22" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo22" runat="server" /></h3>
<asp:GridView ID="grdDados22" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado23" runat="server">
<asp:Image ID="ImgCabecalho23" runat="server" /> <asp:Label ID="lblNomeEmpresa23" runat="server" /> <asp:Label ID="lblCronos23" runat="server" />
<h2><asp:Label ID="lbl_Titulo23" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo23" runat="server" /></h3>
<asp:GridView ID="grdDados23" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado24" runat="server">
<asp:Image ID="ImgCabecalho24" runat="server" /> <asp:Label ID="lblNomeEmpresa24" runat="server" /> <asp:Label ID="lblCronos24" runat="server" />
<h2><asp:Label ID="lbl_Titulo24" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo24" runat="server" /></h3>
<asp:GridView ID="grdDados24" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado25" runat="server">
<asp:Image ID="ImgCabecalho25" runat="server" /> <asp:Label ID="lblNomeEmpresa25" runat="server" /> <asp:Label ID="lblCronos25" runat="server" />
<h2><asp:Label ID="lbl_Titulo25" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo25" runat="server" /></h3>
<asp:GridView ID="grdDados25" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado26" runat="server">
<asp:Image ID="ImgCabecalho26" runat="server" /> <asp:Label ID="lblNomeEmpresa26" runat="server" /> <asp:Label ID="lblCronos26" runat="server" />
<h2><asp:Label ID="lbl_Titulo26" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo26" runat="server" /></h3>
<asp:GridView ID="grdDados26" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado27" runat="server">
<asp:Image ID="ImgCabecalho27" runat="server" /> <asp:Label ID="lblNomeEmpresa27" runat="server" /> <asp:Label ID="lblCronos27" runat="server" />
<h2><asp:Label ID="lbl_Titulo27" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo27" runat="server" /></h3>
<asp:GridView ID="grdDados27" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado28" runat="server">
<asp:Image ID="ImgCabecalho28" runat="server" /> <asp:Label ID="lblNomeEmpresa28" runat="server" /> <asp:Label ID="lblCronos28" runat="server" />
<h2><asp:Label ID="lbl_Titulo28" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo28" runat="server" /></h3>
<asp:GridView ID="grdDados28" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado29" runat="server">
<asp:Image ID="ImgCabecalho29" runat="server" /> <asp:Label ID="lblNomeEmpresa29" runat="server" /> <asp:Label ID="lblCronos29" runat="server" />
<h2><asp:Label ID="lbl_Titulo29" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo29" runat="server" /></h3>
<asp:GridView ID="grdDados29" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado30" runat="server">
<asp:Image ID="ImgCabecalho30" runat="server" /> <asp:Label ID="lblNomeEmpresa30" runat="server" /> <asp:Label ID="lblCronos30" runat="server" />
<h2><asp:Label ID="lbl_Titulo30" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo30" runat="server" /></h3>
<asp:GridView ID="grdDados30" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado31" runat="server">
<asp:Image ID="ImgCabecalho31" runat="server" /> <asp:Label ID="lblNomeEmpresa31" runat="server" /> <asp:Label ID="lblCronos31" runat="server" />
<h2><asp:Label ID="lbl_Titulo31" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo31" runat="server" /></h3>
<asp:GridView ID="grdDados31" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlNumeroEmpregado32" runat="server">
<asp:Image ID="ImgCabecalho32" runat="server" /> <asp:Label ID="lblNomeEmpresa32" runat="server" /> <asp:Label ID="lblCronos32" runat="server" />
<h2><asp:Label ID="lbl_Titulo32" runat="server" /></h2>
<h3><asp:Label ID="lblTitulo32" runat="server" /></h3>
<asp:GridView ID="grdDados32" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="Data" HeaderText="Data" /><asp:BoundField DataField="DiaSemana" HeaderText="Dia" /><asp:BoundField DataField="TipoHora" HeaderText="Tipo" /><asp:BoundField DataField="Horas" HeaderText="Horas" /></Columns>
</asp:GridView>
</asp:Panel>
</form>
</body>
</html>
