<%@ Page Language="vb" %>
<!DOCTYPE html>
<html>
<head><title>appSettings Is Encrypted</title></head>
<body>
    <h1>appSettings Is Encrypted</h1>
    <p>The re-encryption could not start: the appSettings section of web.config is encrypted. Decrypt it, then load the page again.</p>
</body>
</html>
