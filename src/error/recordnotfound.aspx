<%@ Page Language="C#" %>
<!DOCTYPE html>
<html>
<head><title>Record not found</title></head>
<body>
    <h1>Record not found</h1>
    <p>The record that was asked for could not be found.</p>
</body>
</html>
