<%@ Page AutoEventWireup="false" Inherits="WebApplication1.SortedTeam_Stats" %>
<html>
<head><title>Team statistics</title></head>
<body>
<form runat="server">
<table id="Table1" runat="server">
<tr><td><asp:Label ID="Label1" runat="server" Text="Show:" /></td>
<td><asp:DropDownList ID="DropDownList1" runat="server">
<asp:ListItem Value="1" Text="Offensive" />
<asp:ListItem Value="2" Text="Defensive" />
</asp:DropDownList>
<asp:Button ID="Button1" runat="server" Text="Show" /></td></tr>
</table>
<h2><asp:Label ID="Label2" runat="server" /></h2>
<asp:Panel ID="Panel1" runat="server">
<asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="false">
<Columns>
<asp:BoundColumn DataField="TNAME" HeaderText="TNAME" />
<asp:BoundColumn DataField="PPGHME" HeaderText="PPGHME" />
<asp:BoundColumn DataField="PPGOPP" HeaderText="PPGOPP" />
<asp:BoundColumn DataField="PPGDIFF" HeaderText="PPGDIFF" />
<asp:BoundColumn DataField="FG%HME" HeaderText="FG%HME" />
<asp:BoundColumn DataField="FG%OPP" HeaderText="FG%OPP" />
<asp:BoundColumn DataField="3PT%HME" HeaderText="3PT%HME" />
<asp:BoundColumn DataField="3PT%OPP" HeaderText="3PT%OPP" />
<asp:BoundColumn DataField="FT%HME" HeaderText="FT%HME" />
<asp:BoundColumn DataField="FT%OPP" HeaderText="FT%OPP" />
<asp:BoundColumn DataField="APGHME" HeaderText="APGHME" />
<asp:BoundColumn DataField="APGOPP" HeaderText="APGOPP" />
<asp:BoundColumn DataField="APGDIFF" HeaderText="APGDIFF" />
</Columns>
</asp:DataGrid>
<p><asp:Label ID="Label3" runat="server" Text="PPG: points per game." />
<asp:Label ID="Label4" runat="server" Text="FG%: field goals made of attempted." />
<asp:Label ID="Label5" runat="server" Text="3PT%: three-pointers made of attempted." />
<asp:Label ID="Label6" runat="server" Text="FT%: free throws made of attempted." />
<asp:Label ID="Label7" runat="server" Text="APG: assists per game." /></p>
</asp:Panel>
<asp:Panel ID="Panel2" runat="server">
<asp:DataGrid ID="DataGrid2" runat="server" AutoGenerateColumns="false">
<Columns>
<asp:BoundColumn DataField="TNAME" HeaderText="TNAME" />
<asp:BoundColumn DataField="RPGHME" HeaderText="RPGHME" />
<asp:BoundColumn DataField="RPGOPP" HeaderText="RPGOPP" />
<asp:BoundColumn DataField="RPGDIFF" HeaderText="RPGDIFF" />
<asp:BoundColumn DataField="BPGHME" HeaderText="BPGHME" />
<asp:BoundColumn DataField="BPGOPP" HeaderText="BPGOPP" />
<asp:BoundColumn DataField="BPGDIFF" HeaderText="BPGDIFF" />
<asp:BoundColumn DataField="SPGHME" HeaderText="SPGHME" />
<asp:BoundColumn DataField="SPGOPP" HeaderText="SPGOPP" />
<asp:BoundColumn DataField="SPGDIFF" HeaderText="SPGDIFF" />
</Columns>
</asp:DataGrid>
<p><asp:Label ID="Label8" runat="server" Text="RPG: rebounds per game." />
<asp:Label ID="Label11" runat="server" Text="BPG: blocks per game." />
<asp:Label ID="Label12" runat="server" Text="SPG: steals per game." /></p>
</asp:Panel>
</form>
</body>
</html>
