<%@ Page AutoEventWireup="false" Inherits="WebApplication1.addTeam" %>
<html>
<head><title>Add a team</title></head>
<body>
<form runat="server">
<p><asp:Label ID="Label1" runat="server" Text="Home field:" />
<asp:DropDownList ID="DropDownList1" runat="server" /></p>
<p><asp:Label ID="Label2" runat="server" Text="League:" />
<asp:DropDownList ID="DropDownList2" runat="server" /></p>
<p><asp:Label ID="Label3" runat="server" Text="Team name:" />
<asp:TextBox ID="TextBox1" runat="server" /></p>
<p><asp:Label ID="Label4" runat="server" Text="Start date (yyyy-mm-dd):" />
<asp:TextBox ID="TextBox2" runat="server" /></p>
<asp:Button ID="Button1" runat="server" Text="Add" />
<asp:Button ID="Button2" runat="server" Text="Back" />
<p><asp:Label ID="msg" runat="server" /></p>
</form>
</body>
</html>
