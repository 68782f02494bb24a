<%@ Page AutoEventWireup="false" Codebehind="SignUp.aspx.vb" Inherits="WebApplication1.SignUp" %>
<html>
<body>
<form id="frmSignUp" runat="server">
<h1><asp:Label id="titleName" runat="server" /></h1>
<asp:PlaceHolder id="SpecificContent" runat="server" />
Company name: <asp:TextBox id="CompanyName" runat="server" /><br>
First name: <asp:TextBox id="FirstName" runat="server" /><br>
Last name: <asp:TextBox id="LastName" runat="server" /><br>
User name: <asp:TextBox id="UserName" runat="server" /><br>
Password: <asp:TextBox id="Password" TextMode="Password" runat="server" /><br>
Password again: <asp:TextBox id="PasswordValidation" TextMode="Password" runat="server" /><br>
Address: <asp:TextBox id="Address" runat="server" /><br>
City: <asp:TextBox id="City" runat="server" /><br>
State: <asp:TextBox id="State" runat="server" /><br>
Zip: <asp:TextBox id="Zip" runat="server" /><br>
Country: <asp:TextBox id="Country" runat="server" /><br>
Contact number: <asp:TextBox id="ContactNumber" runat="server" /><br>
Account type: <asp:DropDownList id="AccountType" runat="server" /><br>
<asp:Button id="CreateAccount" Text="Create Account" runat="server" />
</form>
</body>
</html>
