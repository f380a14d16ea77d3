<%@ Page Language="vb" %>
<!DOCTYPE html>
<html>
<head><title>Re-encryption Complete</title></head>
<body>
    <h1>Re-encryption Complete</h1>
    <p>Your data has been re-encrypted with new encryption keys.</p>
</body>
</html>
