<%@ Page %>
<html>
<body>
<h1>Web User</h1>
<a href="../index.aspx">Back to login</a>
</body>
</html>
