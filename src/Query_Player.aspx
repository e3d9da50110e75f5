<%@ Page AutoEventWireup="false" Inherits="WebApplication1.Query_Player" %>
<html>
<head><title>Player look-up</title></head>
<body>
<form runat="server">
<asp:Label ID="Label1" runat="server" Text="Player look-up" />
<p><asp:Label ID="Label2" runat="server" Text="Name:" />
<asp:TextBox ID="player_name" runat="server" />
<asp:Button ID="Button1" runat="server" Text="Search" /></p>
<asp:DataList ID="Player_Profile" runat="server">
<ItemTemplate>
ID: <%# Eval("PID") %><br />
Name: <%# Eval("PNAME") %><br />
Age: <%# Eval("AGE") %><br />
Height: <%# Eval("TALL") %><br />
Weight: <%# Eval("WEIGHT") %><br />
Birthday: <%# Eval("BIRTHDAY", "{0:yyyy-MM-dd}") %><br />
Home town: <%# Eval("LOCATION") %><br />
Team: <%# Eval("TNAME") %>
</ItemTemplate>
</asp:DataList>
</form>
</body>
</html>
