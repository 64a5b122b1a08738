<%@ Page Language="C#" AutoEventWireup="false" Inherits="FendaNor.Index" %>
<html>
<head><title>หน้าแรก</title><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /></head>
<body>
<form id="Form1" method="post" runat="server">
<table width="1000" border="0" cellspacing="0" cellpadding="0">
<tr><td colspan="3"><asp:Label id="Label1" runat="server" /></td></tr>
<tr>
<td valign="top">
<table>
<tr><td><asp:Label id="Label12" runat="server" Text="ชื่อผู้ใช้" /></td><td><asp:TextBox id="TextBox1" runat="server" /><asp:Label id="Label15" runat="server" Visible="false" /></td></tr>
<tr><td><asp:Label id="Label13" runat="server" Text="รหัสผ่าน" /></td><td><asp:TextBox id="TextBox2" runat="server" TextMode="Password" /><asp:Label id="Label16" runat="server" Visible="false" /></td></tr>
<tr><td colspan="2"><asp:Button id="Button1" runat="server" Text="เข้าสู่ระบบ" /><asp:Label id="Label14" runat="server" Visible="false" Text="เข้าสู่ระบบแล้ว" /></td></tr>
</table>
<asp:Label id="Label2" runat="server" />
<asp:Label id="Label8" runat="server" />
<asp:Label id="Label9" runat="server" />
<asp:HyperLink id="HyperLink1" runat="server" NavigateUrl="WebForm1.aspx" Text="ข่าวเศรษฐกิจ" />
</td>
<td valign="top"><asp:Label id="Label3" runat="server" /><asp:Label id="Label20" runat="server" /></td>
<td valign="top">
<asp:Label id="Label17" runat="server" /><asp:Label id="Label4" runat="server" />
<asp:Label id="Label18" runat="server" /><asp:Label id="Label5" runat="server" />
<asp:Label id="Label19" runat="server" /><asp:Label id="Label6" runat="server" />
<asp:Label id="Label7" runat="server" />
<asp:Label id="Label10" runat="server" />
</td>
</tr>
<tr><td colspan="3"><asp:Label id="Label11" runat="server" /></td></tr>
</table>
</form>
</body>
</html>
