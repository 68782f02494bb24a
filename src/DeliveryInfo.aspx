<%@ Page %>
<html>
<body>
<h1>Delivery Info</h1>
<a href="index.aspx">Back to login</a>
</body>
</html>
