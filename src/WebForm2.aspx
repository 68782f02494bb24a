<%@ Page AutoEventWireup="false" Codebehind="WebForm2.aspx.vb" Inherits="WebApplication1.WebForm2" %>
<html>
<body>
<form id="Form1" runat="server">
<asp:Button id="Button1" Text="Login" runat="server" />
</form>
</body>
</html>
