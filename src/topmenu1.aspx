<%@ Page AutoEventWireup="false" Codebehind="topmenu1.aspx.vb" Inherits="WebApplication1.topmenu1" %>
<html>
<body>
<a href="index.aspx">Login</a> | <a href="SignUp.aspx">Sign Up</a>
</body>
</html>
