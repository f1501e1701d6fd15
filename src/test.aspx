<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="pricepicking4.7.aspx.vb" Inherits="Web01.test" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>test</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:TextBox ID="TextBox1" runat="server"></asp:TextBox>
        <asp:TextBox ID="TextBox2" runat="server"></asp:TextBox>
        <asp:TextBox ID="TextBox3" runat="server"></asp:TextBox>
        <asp:TextBox ID="TextBox4" runat="server"></asp:TextBox>
        <asp:TextBox ID="TextBox5" runat="server"></asp:TextBox>
        <asp:Button ID="Button1" runat="server" Text="Button1" />
    </form>
</body>
</html>
