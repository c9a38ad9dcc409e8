<%@ Page %>
<!DOCTYPE html>
<html>
<head><title>Access denied</title></head>
<body><p>Your account does not hold the security administrator role that this page requires.</p></body>
</html>
