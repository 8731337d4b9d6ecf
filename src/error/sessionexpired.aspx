<%@ Page Language="C#" %>
<!DOCTYPE html>
<html>
<head><title>Session expired</title></head>
<body>
    <h1>Session expired</h1>
    <p>Your session has expired or nobody is signed in. Please sign in again.</p>
</body>
</html>
