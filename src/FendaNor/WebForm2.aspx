<%@ Page Language="C#" AutoEventWireup="false" Inherits="FendaNor.WebForm5" %>
<html>
<head><title>WebForm2</title></head>
<body>
<form id="Form1" method="post" runat="server">
<table>
<tr><td><asp:Label id="Label1" runat="server" /></td><td><asp:Label id="Label2" runat="server" /></td><td><asp:Label id="Label3" runat="server" /></td></tr>
<tr><td><asp:Label id="Label4" runat="server" /></td><td><asp:Label id="Label5" runat="server" /></td><td><asp:Label id="Label6" runat="server" /></td></tr>
<tr><td><asp:Label id="Label7" runat="server" /></td><td><asp:Label id="Label8" runat="server" /></td><td><asp:Label id="Label9" runat="server" /></td></tr>
<tr><td><asp:Label id="Label10" runat="server" /></td><td><asp:Label id="Label11" runat="server" /></td><td><asp:Label id="Label17" runat="server" /></td></tr>
<tr><td><asp:Label id="Label12" runat="server" Text="Username" /></td><td><asp:TextBox id="TextBox1" runat="server" /></td><td><asp:Label id="Label14" runat="server" /></td></tr>
<tr><td><asp:Label id="Label13" runat="server" Text="Password" /></td><td><asp:TextBox id="TextBox2" runat="server" TextMode="Password" /></td><td><asp:Label id="Label15" runat="server" /></td></tr>
<tr><td><asp:Button id="Button1" runat="server" Text="Login" /></td><td><asp:Label id="Label16" runat="server" /></td><td><asp:HyperLink id="HyperLink1" runat="server" NavigateUrl="index.aspx" Text="Home" /></td></tr>
</table>
</form>
</body>
</html>
