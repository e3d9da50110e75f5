<%@ Page AutoEventWireup="false" Inherits="WebApplication1.addplayer" %>
<html>
<head><title>Add a player</title></head>
<body>
<form runat="server">
<p><asp:Label ID="Label1" runat="server" Text="Player ID:" />
<asp:TextBox ID="TextBox1" runat="server" ReadOnly="true" Text="given by the site" /></p>
<p><asp:Label ID="Label2" runat="server" Text="Name:" />
<asp:TextBox ID="TextBox2" runat="server" /></p>
<p><asp:Label ID="Label3" runat="server" Text="Age:" />
<asp:TextBox ID="TextBox3" runat="server" /></p>
<p><asp:Label ID="Label4" runat="server" Text="Height (cm):" />
<asp:TextBox ID="TextBox4" runat="server" /></p>
<p><asp:Label ID="Label5" runat="server" Text="Weight (kg):" />
<asp:TextBox ID="TextBox5" runat="server" /></p>
<p><asp:Label ID="Label6" runat="server" Text="Birthday (yyyy-mm-dd):" />
<asp:TextBox ID="TextBox6" runat="server" /></p>
<p><asp:Label ID="Label7" runat="server" Text="Home town:" />
<asp:TextBox ID="TextBox7" runat="server" /></p>
<p><asp:Label ID="Label8" runat="server" Text="Team:" />
<asp:DropDownList ID="DropDownList1" runat="server" /></p>
<p><asp:Label ID="Label9" runat="server" Text="Role:" />
<asp:DropDownList ID="DropDownList2" runat="server">
<asp:ListItem Text="Point Guard" />
<asp:ListItem Text="Shooting Guard" />
<asp:ListItem Text="Forward" />
<asp:ListItem Text="Center" />
</asp:DropDownList></p>
<asp:Button ID="Button1" runat="server" Text="Add" />
<asp:Button ID="Button2" runat="server" Text="Back" />
<p><asp:Label ID="msg" runat="server" /></p>
</form>
</body>
</html>
