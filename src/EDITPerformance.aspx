<%@ Page AutoEventWireup="false" Inherits="WebApplication1.EDITPerformance" %>
<html>
<head><title>Edit games</title></head>
<body>
<form runat="server">
<p><asp:Label ID="Label2" runat="server" Text="Name:" />
<asp:TextBox ID="player_name" runat="server" />
<asp:Button ID="Button1" runat="server" Text="Search" /></p>
<asp:DataGrid ID="DataGrid1" runat="server" DataKeyField="PLAYDATE" AutoGenerateColumns="false">
<Columns>
<asp:EditCommandColumn EditText="Edit" UpdateText="Update" CancelText="Cancel" />
<asp:TemplateColumn>
<EditItemTemplate><asp:LinkButton runat="server" CommandName="Delete" Text="Delete" /></EditItemTemplate>
</asp:TemplateColumn>
<asp:BoundColumn DataField="PID" HeaderText="PID" />
<asp:BoundColumn DataField="PNAME" HeaderText="PNAME" />
<asp:BoundColumn DataField="AGE" HeaderText="AGE" />
<asp:BoundColumn DataField="TALL" HeaderText="TALL" />
<asp:BoundColumn DataField="WEIGHT" HeaderText="WEIGHT" />
<asp:BoundColumn DataField="BIRTHDAY" HeaderText="BIRTHDAY" />
<asp:BoundColumn DataField="LOCATION" HeaderText="LOCATION" />
<asp:BoundColumn DataField="TNAME" HeaderText="TNAME" />
<asp:BoundColumn DataField="FNAME" HeaderText="FNAME" />
<asp:BoundColumn DataField="RNAME" HeaderText="RNAME" />
<asp:BoundColumn DataField="PID1" HeaderText="PID1" />
<asp:BoundColumn DataField="PLAYDATE" HeaderText="PLAYDATE" />
<asp:BoundColumn DataField="FTM" HeaderText="FTM" />
<asp:BoundColumn DataField="FTA" HeaderText="FTA" />
<asp:BoundColumn DataField="THREEPTA" HeaderText="THREEPTA" />
<asp:BoundColumn DataField="THREEPTM" HeaderText="THREEPTM" />
<asp:BoundColumn DataField="FGA" HeaderText="FGA" />
<asp:BoundColumn DataField="FGM" HeaderText="FGM" />
<asp:BoundColumn DataField="PF" HeaderText="PF" />
<asp:BoundColumn DataField="BLK" HeaderText="BLK" />
<asp:BoundColumn DataField="ST" HeaderText="ST" />
<asp:BoundColumn DataField="TURNOVER" HeaderText="TURNOVER" />
<asp:BoundColumn DataField="AST" HeaderText="AST" />
<asp:BoundColumn DataField="REB" HeaderText="REB" />
<asp:BoundColumn DataField="OREB" HeaderText="OREB" />
</Columns>
</asp:DataGrid>
</form>
</body>
</html>
