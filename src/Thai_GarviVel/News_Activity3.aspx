<%@ Page Language="C#" AutoEventWireup="false" Inherits="Thai_GarviVel.News_Activity3" %>
<html>
<head><title>ข่าวและกิจกรรม</title><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /></head>
<body>
<form id="Form1" method="post" runat="server">
<asp:Label id="Label3" runat="server" />
<asp:Label id="Label2" runat="server" Visible="false" />
<asp:Label id="Label1" runat="server" />
</form>
</body>
</html>
