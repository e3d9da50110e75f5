<%@ Page AutoEventWireup="false" Inherits="WebApplication1.admin_login" %>
<html>
<head><title>Sign in</title></head>
<body>
<form runat="server">
<p><asp:Label ID="Label1" runat="server" Text="Account:" />
<asp:TextBox ID="TextBox1" runat="server" /></p>
<p><asp:Label ID="Label2" runat="server" Text="Password:" />
<asp:TextBox ID="TextBox2" runat="server" TextMode="Password" /></p>
<asp:Button ID="login_btn" runat="server" Text="Sign in" />
</form>
</body>
</html>
