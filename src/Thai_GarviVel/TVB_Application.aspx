<%@ Page Language="C#" AutoEventWireup="false" Inherits="Thai_GarviVel.TVB_Application" %>
<html>
<head><title>แก้ไขใบสมัครสมาชิก</title><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /></head>
<body>
<form id="Form1" method="post" runat="server">
<h3>แก้ไขใบสมัครสมาชิก</h3>
<table border="1" cellspacing="0" cellpadding="3">
<tr><td>ชื่อบริษัท (ไทย)</td><td><asp:TextBox id="TextBox1" runat="server" /></td></tr>
<tr><td>ชื่อบริษัท (อังกฤษ)</td><td><asp:TextBox id="TextBox2" runat="server" /></td></tr>
<tr><td>ผู้มีอำนาจ (ไทย)</td><td><asp:TextBox id="TextBox3" runat="server" /></td></tr>
<tr><td>ผู้มีอำนาจ (อังกฤษ)</td><td><asp:TextBox id="TextBox4" runat="server" /></td></tr>
<tr><td>ตำแหน่ง (ไทย)</td><td><asp:TextBox id="TextBox5" runat="server" /></td></tr>
<tr><td>ตำแหน่ง (อังกฤษ)</td><td><asp:TextBox id="TextBox6" runat="server" /></td></tr>
<tr><td>ทุนจดทะเบียน</td><td><asp:TextBox id="TextBox7" runat="server" /></td></tr>
<tr><td>ที่อยู่</td><td><asp:TextBox id="TextBox8" runat="server" /></td></tr>
<tr><td>โทรศัพท์</td><td><asp:TextBox id="TextBox9" runat="server" /></td></tr>
<tr><td>มือถือ</td><td><asp:TextBox id="TextBox10" runat="server" /></td></tr>
<tr><td>โทรสาร</td><td><asp:TextBox id="TextBox11" runat="server" /></td></tr>
<tr><td>อีเมล</td><td><asp:TextBox id="TextBox12" runat="server" /></td></tr>
</table>
<asp:Button id="Button1" runat="server" Text="บันทึก" />
</form>
</body>
</html>
