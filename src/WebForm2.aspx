<%@ Page AutoEventWireup="false" Inherits="WebApplication1.WebForm2" %>
<html>
<head><title>Efficiency</title></head>
<body>
<form runat="server">
<h2><asp:Label ID="Label2" runat="server" /></h2>
<asp:DataGrid ID="DataGrid1" runat="server" />
<p><asp:HyperLink ID="HyperLink1" runat="server" NavigateUrl="WebForm1.aspx" Text="Matches by date" /> |
<asp:HyperLink ID="HyperLink2" runat="server" NavigateUrl="SortedTeam_Stats.aspx" Text="Team statistics" /></p>
</form>
</body>
</html>
