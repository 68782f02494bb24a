<%@ Page AutoEventWireup="false" Codebehind="SignUpComplete.aspx.vb" Inherits="WebApplication1.SignUpComplete" %>
<html>
<body>
<form id="frmSignUpComplete" runat="server">
<h1>Sign Up Complete</h1>
<asp:Button id="FinalizeSignup" Text="Finish" runat="server" />
</form>
</body>
</html>
