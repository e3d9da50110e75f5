<%@ Page AutoEventWireup="false" Inherits="WebApplication1.admin_manage" %>
<html>
<head><title>Admin</title></head>
<body>
<form runat="server">
<ul>
<li><a href="addTeam.aspx">Add a team</a></li>
<li><a href="addplayer.aspx">Add a player</a></li>
<li><a href="WebForm5.aspx">Add a match</a></li>
<li><a href="EditPLAYER.aspx">Edit players</a></li>
<li><a href="EDITPerformance.aspx">Edit games</a></li>
</ul>
</form>
</body>
</html>
