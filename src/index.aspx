<%@ Page AutoEventWireup="false" Codebehind="index.aspx.vb" Inherits="WebApplication1.Index" %>
<html>
<body>
<form id="frmLogin" runat="server">
<asp:Label id="LoginMessage" runat="server" /><br>
User name: <asp:TextBox id="username" runat="server" /><br>
Password: <asp:TextBox id="Password" TextMode="Password" runat="server" /><br>
<asp:RadioButton id="WebUser" GroupName="UserType" Text="Web User" runat="server" />
<asp:RadioButton id="Courier" GroupName="UserType" Text="Courier" runat="server" /><br>
<asp:Button id="login" Text="Login" runat="server" />
<asp:Button id="signup" Text="Sign Up" runat="server" />
</form>
</body>
</html>
