<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>@ViewData("Title") - Web01</title>
</head>
<body>
    @RenderBody()
</body>
</html>
