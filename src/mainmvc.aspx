<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="mainmvc.aspx.vb" Inherits="Web01.mainmvc" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>mainmvc</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>
        </div>
    </form>
</body>
</html>
