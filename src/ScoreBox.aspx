<%@ Page AutoEventWireup="false" Inherits="WebApplication1.ScoreBox" %>
<html>
<head><title>Box score</title></head>
<body>
<form runat="server">
<h2><asp:Label ID="Label3" runat="server" /></h2>
<h3><asp:Label ID="Label1" runat="server" /></h3>
<asp:DataGrid ID="DataGrid1" runat="server" />
<h3><asp:Label ID="Label2" runat="server" /></h3>
<asp:DataGrid ID="DataGrid2" runat="server" />
</form>
</body>
</html>
