<%@ Page Language="C#" AutoEventWireup="true" Inherits="Horariospessoal" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Horário</title></head>
<body>
    <form id="form1" runat="server">
        <asp:CheckBox ID="ChkDia1" runat="server" />
        <asp:CheckBox ID="ChkDia2" runat="server" />
        <asp:CheckBox ID="ChkDia3" runat="server" />
        <asp:CheckBox ID="ChkDia4" runat="server" />
        <asp:CheckBox ID="ChkDia5" runat="server" />
        <asp:CheckBox ID="ChkDia6" runat="server" />
        <asp:CheckBox ID="ChkDia7" runat="server" />
        <asp:CheckBox ID="ChkDia8" runat="server" />
        <asp:CheckBox ID="ChkDia9" runat="server" />
        <asp:CheckBox ID="ChkDia10" runat="server" />
        <asp:CheckBox ID="ChkDia11" runat="server" />
        <asp:CheckBox ID="ChkDia12" runat="server" />
        <asp:CheckBox ID="ChkDia13" runat="server" />
        <asp:CheckBox ID="ChkDia14" runat="server" />
        <asp:CheckBox ID="ChkDia15" runat="server" />
        <asp:CheckBox ID="ChkDia16" runat="server" />
        <asp:CheckBox ID="ChkDia17" runat="server" />
        <asp:CheckBox ID="ChkDia18" runat="server" />
        <asp:CheckBox ID="ChkDia19" runat="server" />
        <asp:CheckBox ID="ChkDia20" runat="server" />
        <asp:CheckBox ID="ChkDia21" runat="server" />
        <asp:CheckBox ID="ChkDia22" runat="server" />
        <asp:CheckBox ID="ChkDia23" runat="server" />
        <asp:CheckBox ID="ChkDia24" runat="server" />
        <asp:CheckBox ID="ChkDia25" runat="server" />
        <asp:CheckBox ID="ChkDia26" runat="server" />
        <asp:CheckBox ID="ChkDia27" runat="server" />
        <asp:CheckBox ID="ChkDia28" runat="server" />
        <asp:CheckBox ID="ChkDia29" runat="server" />
        <asp:CheckBox ID="ChkDia30" runat="server" />
        <asp:CheckBox ID="ChkDia31" runat="server" />
    </form>
</body>
</html>
