<%@ Page Language="vb" %>
<!DOCTYPE html>
<html>
<head><title>web.config Needs Changing</title></head>
<body>
    <h1>web.config Needs Changing</h1>
    <p>The re-encryption could not start: web.config has no empty Secret1 entry to store the new keys in. Add <code>&lt;add key="Secret1" value="" /&gt;</code> to its appSettings, make sure the web site may write to web.config, and load the page again.</p>
</body>
</html>
