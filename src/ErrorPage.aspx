<%@ Page AutoEventWireup="false" ValidateRequest="false" Codebehind="ErrorPage.aspx.vb" Inherits="WebApplication1.ErrorPage" %>
<html>
<body>
<h1>An error occurred</h1>
<pre><asp:Label id="ErrorMessage" runat="server" /></pre>
<a href="index.aspx">Back to login</a>
</body>
</html>
