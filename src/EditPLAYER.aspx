<%@ Page AutoEventWireup="false" Inherits="WebApplication1.EditPLAYER" %>
<html>
<head><title>Edit players</title></head>
<body>
<form runat="server">
<p><asp:Label ID="Label2" runat="server" Text="Name:" />
<asp:TextBox ID="player_name" runat="server" />
<asp:Button ID="Button1" runat="server" Text="Search" /></p>
<asp:DataGrid ID="DataGrid1" runat="server" DataKeyField="PID">
<Columns>
<asp:EditCommandColumn EditText="Edit" UpdateText="Update" CancelText="Cancel" />
<asp:ButtonColumn CommandName="Delete" Text="Delete" />
</Columns>
</asp:DataGrid>
</form>
</body>
</html>
