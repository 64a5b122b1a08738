<%@ Page Language="C#" AutoEventWireup="false" ValidateRequest="false" Inherits="Thai_GarviVel.WebForm1" %>
<html>
<head><title>แก้ไขเนื้อหา</title><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /></head>
<body>
<form id="Form1" method="post" runat="server">
INO <asp:TextBox id="TextBox1" runat="server" />
คอลัมน์ (1 = CD_HTML, 2 = HTML_MEMO) <asp:TextBox id="TextBox2" runat="server" />
<asp:Button id="Button3" runat="server" Text="เรียกข้อมูล" />
<asp:Button id="Button4" runat="server" Text="รีเฟรช" /><br />
<textarea id="editor1" runat="server" rows="20" cols="100"></textarea><br />
<asp:Button id="Button2" runat="server" Text="แสดงตัวอย่าง" />
<asp:Button id="Button1" runat="server" Text="บันทึก" />
<div><asp:Label id="Label1" runat="server" /></div>
</form>
</body>
</html>
