<%@ Page %>
<html>
<body>
<h1>Courier</h1>
<a href="../index.aspx">Back to login</a>
</body>
</html>
