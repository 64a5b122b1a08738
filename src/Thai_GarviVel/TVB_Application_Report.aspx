<%@ Page Language="C#" AutoEventWireup="false" Inherits="Thai_GarviVel.TVB_Application_Report" %>
<html>
<head><title>ใบสมัครสมาชิก</title><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /></head>
<body>
<form id="Form1" method="post" runat="server">
<h3><asp:Label id="Label1" runat="server" Text="ใบสมัครสมาชิก" /></h3>
<asp:Label id="Label2" runat="server" Text="โปรดตรวจสอบข้อมูลการสมัคร" />
<table border="1" cellspacing="0" cellpadding="3">
<tr><td>รหัสสมาชิก</td><td><asp:Label id="Label10" runat="server" /></td></tr>
<tr><td>ชื่อบริษัท (ไทย)</td><td><asp:Label id="Label3" runat="server" /></td></tr>
<tr><td>ชื่อบริษัท (อังกฤษ)</td><td><asp:Label id="Label4" runat="server" /></td></tr>
<tr><td>ผู้มีอำนาจ (ไทย)</td><td><asp:Label id="Label5" runat="server" /></td></tr>
<tr><td>ตำแหน่ง (ไทย)</td><td><asp:Label id="Label6" runat="server" /></td></tr>
<tr><td>ผู้มีอำนาจ (อังกฤษ)</td><td><asp:Label id="Label7" runat="server" /></td></tr>
<tr><td>ตำแหน่ง (อังกฤษ)</td><td><asp:Label id="Label8" runat="server" /></td></tr>
<tr><td>ประเภทธุรกิจ</td><td><asp:Label id="Label9" runat="server" /></td></tr>
<tr><td>ทุนจดทะเบียน</td><td><asp:Label id="Label11" runat="server" /></td></tr>
<tr><td>ที่อยู่</td><td><asp:Label id="Label12" runat="server" /></td></tr>
<tr><td>โทรศัพท์</td><td><asp:Label id="Label13" runat="server" /></td></tr>
<tr><td>มือถือ</td><td><asp:Label id="Label14" runat="server" /></td></tr>
<tr><td>โทรสาร</td><td><asp:Label id="Label15" runat="server" /></td></tr>
<tr><td>อีเมล</td><td><asp:Label id="Label16" runat="server" /></td></tr>
<tr><td>ประเภทสมาชิก</td><td><asp:Label id="Label17" runat="server" /></td></tr>
<tr><td>ชื่อผู้ใช้</td><td><asp:Label id="Label18" runat="server" /></td></tr>
<tr><td>รหัสผ่าน</td><td><asp:Label id="Label19" runat="server" /></td></tr>
</table>
<asp:Label id="Label21" runat="server" />
<asp:Button id="Button1" runat="server" Text="ยืนยันการสมัคร" />
<asp:Button id="Button2" runat="server" Text="แก้ไขข้อมูล" />
</form>
</body>
</html>
