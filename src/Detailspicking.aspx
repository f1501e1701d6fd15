<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Detailspicking.aspx.vb" Inherits="Web01.Detailspicking" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Detailspicking</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>
            <asp:Label ID="Label1" runat="server" Text="股票名稱"></asp:Label>
            <asp:TextBox ID="TextBox1" runat="server"></asp:TextBox>
            <asp:Label ID="Label2" runat="server" Text="月份"></asp:Label>
            <asp:TextBox ID="month" runat="server"></asp:TextBox>
            <asp:Label ID="Label3" runat="server" Text="季份"></asp:Label>
            <asp:TextBox ID="season" runat="server"></asp:TextBox>
            <asp:Button ID="Button3" runat="server" Text="Button3" /><br />
            <asp:HyperLink ID="HyperLink41" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="HyperLink42" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="HyperLink44" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="HyperLink45" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="income" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="eps" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="eps1" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="incomes" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="balance" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="gross1" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="gross2" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="gross3" runat="server"></asp:HyperLink><br />
            <asp:Button ID="Button137" runat="server" Text="Button137" /><br />
            <asp:GridView ID="GridView5" runat="server" AutoGenerateSelectButton="True" DataSourceID="SqlDataSource5"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSource5" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT 名稱, 代號, 成交價, 漲跌, 漲幅, 總量 FROM View_basicinfo ORDER BY 漲幅 DESC"></asp:SqlDataSource>
            <asp:GridView ID="GridViewincome" runat="server" DataSourceID="SqlDataSourceincome"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSourceincome" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT TOP (1) 名稱, 日期 FROM incomesum ORDER BY 日期 DESC"></asp:SqlDataSource>
            <asp:GridView ID="GridViewfinance" runat="server" DataSourceID="SqlDataSourcefinance"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSourcefinance" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT TOP (1) 名稱, 日期 FROM financesum ORDER BY 日期 DESC"></asp:SqlDataSource>
        </div>
    </form>
</body>
</html>
