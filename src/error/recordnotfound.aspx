<%@ Page %>
<!DOCTYPE html>
<html>
<head><title>Record not found</title></head>
<body><p>The record this page needs, such as your enabled user account or its email template, could not be found.</p></body>
</html>
