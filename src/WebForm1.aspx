<%@ Page AutoEventWireup="false" Inherits="WebApplication1.WebForm1" %>
<html>
<head><title>Matches by date</title></head>
<body>
<form runat="server">
<h2><asp:Label ID="Label1" runat="server" Text="Matches by date" /></h2>
<p><asp:Label ID="Label2" runat="server" Text="Date:" />
<asp:DropDownList ID="DropDownList1" runat="server" AutoPostBack="true" /></p>
<asp:DataList ID="Match_List" runat="server" DataKeyField="FNAME" OnItemCommand="DataList1_ItemCommand">
<ItemTemplate>
Court: <%# Eval("FNAME") %> | Winner: <%# Eval("WNAME") %> <%# Eval("WSCORE") %> |
Loser: <%# Eval("LNAME") %> <%# Eval("LSCORE") %>
<asp:LinkButton runat="server" CommandName="scorebox" Text="Box score" />
</ItemTemplate>
</asp:DataList>
</form>
</body>
</html>
