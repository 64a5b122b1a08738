<%@ Page Language="C#" AutoEventWireup="false" Inherits="FendaNor.Index1" %>
<html>
<head><title>หน้าแรก</title><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /></head>
<body>
<form id="Form1" method="post" runat="server">
<table width="1000" border="0" cellspacing="0" cellpadding="0">
<tr><td colspan="3"><asp:Label id="Label1" runat="server" /></td></tr>
<tr>
<td valign="top"><asp:Label id="Label2" runat="server" /></td>
<td valign="top"><asp:Label id="Label3" runat="server" /></td>
<td valign="top"><asp:Label id="Label4" runat="server" /><asp:Label id="Label5" runat="server" /><asp:Label id="Label6" runat="server" /></td>
</tr>
</table>
</form>
</body>
</html>
