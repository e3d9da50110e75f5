<%@ Page AutoEventWireup="false" Inherits="WebApplication1.Player_profile" %>
<html>
<head><title>Player profile</title></head>
<body>
<form runat="server">
<asp:DataList ID="Datalist1" runat="server">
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
