<%@ Page AutoEventWireup="false" Inherits="WebApplication1.Query_Player_Performance" %>
<html>
<head><title>A player's games</title></head>
<body>
<form runat="server">
<h2><asp:Label ID="Label1" runat="server" Text="A player's games" /></h2>
<p><asp:Label ID="Label2" runat="server" Text="Name:" />
<asp:TextBox ID="player_name" runat="server" />
<asp:Button ID="Button1" runat="server" Text="Search" /></p>
<asp:DataList ID="player_perform" runat="server">
<ItemTemplate>
<%# Eval("PLAYDATE", "{0:yyyy-MM-dd}") %> at <%# Eval("FNAME") %> as <%# Eval("RNAME") %>:
FTM <%# Eval("FTM") %> FTA <%# Eval("FTA") %> 3PTM <%# Eval("THREEPTM") %> 3PTA <%# Eval("THREEPTA") %>
FGM <%# Eval("FGM") %> FGA <%# Eval("FGA") %> REB <%# Eval("REB") %> OREB <%# Eval("OREB") %>
AST <%# Eval("AST") %> ST <%# Eval("ST") %> BLK <%# Eval("BLK") %> TURNOVER <%# Eval("TURNOVER") %> PF <%# Eval("PF") %>
</ItemTemplate>
</asp:DataList>
</form>
</body>
</html>
