<%@ Page AutoEventWireup="false" Inherits="WebApplication1.WebForm5" %>
<html>
<head><title>Add a match</title></head>
<body>
<form runat="server">
<p><asp:Label ID="Label1" runat="server" Text="Court:" />
<asp:DropDownList ID="DropDownList1" runat="server" /></p>
<p><asp:Label ID="Label2" runat="server" Text="Date (yyyy-mm-dd):" />
<asp:TextBox ID="TextBox2" runat="server" /></p>
<p><asp:Label ID="Label5" runat="server" Text="Winner:" />
<asp:TextBox ID="TextBox5" runat="server" /></p>
<p><asp:Label ID="Label6" runat="server" Text="Loser:" />
<asp:TextBox ID="TextBox6" runat="server" /></p>
<asp:Button ID="Button1" runat="server" Text="Add" />
</form>
</body>
</html>
