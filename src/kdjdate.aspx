<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="kdjdate.aspx.vb" Inherits="Web01.kdjdate" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>kdjdate</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>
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
            <asp:Label ID="Label1" runat="server" Text="投信買超"></asp:Label>
            <asp:TextBox ID="投信買超" runat="server"></asp:TextBox>
            <asp:Label ID="Label3" runat="server" Text="Label3"></asp:Label>
            <asp:Label ID="Label2" runat="server" Text="外資買超"></asp:Label>
            <asp:TextBox ID="外資買超" runat="server"></asp:TextBox>
            <asp:Label ID="Label4" runat="server" Text="Label4"></asp:Label>
            <asp:Label ID="Label16" runat="server" Text="起"></asp:Label>
            <asp:TextBox ID="起" runat="server"></asp:TextBox>
            <asp:Label ID="Label17" runat="server" Text="迄"></asp:Label>
            <asp:TextBox ID="迄" runat="server"></asp:TextBox>
            <asp:Label ID="Label18" runat="server" Text="topvalue"></asp:Label>
            <asp:TextBox ID="topvalue" runat="server"></asp:TextBox>
            <asp:Button ID="計算30" runat="server" Text="計算30" />
            <asp:Button ID="Button19" runat="server" Text="Button19" />
            <asp:Button ID="計算31" runat="server" Text="計算31" />
            <asp:Button ID="Button21" runat="server" Text="Button21" />
            <asp:Button ID="Button23" runat="server" Text="Button23" /><br />
            <asp:DropDownList ID="DropDownList2" runat="server" AutoPostBack="True">
                <asp:ListItem>十日融資減少張數</asp:ListItem>
                <asp:ListItem>土洋同買投信</asp:ListItem>
                <asp:ListItem>土洋同買外資</asp:ListItem>
                <asp:ListItem>投信連買</asp:ListItem>
                <asp:ListItem>外資連買</asp:ListItem>
                <asp:ListItem>三大法人買賣超張數</asp:ListItem>
                <asp:ListItem>投信持股比率</asp:ListItem>
                <asp:ListItem>外資持股比率</asp:ListItem>
                <asp:ListItem>四季紅</asp:ListItem>
                <asp:ListItem>成交金額</asp:ListItem>
                <asp:ListItem>主力買賣超佔股本比</asp:ListItem>
                <asp:ListItem>kdj25</asp:ListItem>
                <asp:ListItem>kdj50</asp:ListItem>
                <asp:ListItem>kdj75</asp:ListItem>
                <asp:ListItem>kdj100</asp:ListItem>
                <asp:ListItem>kdj100反轉</asp:ListItem>
                <asp:ListItem>黃金交叉</asp:ListItem>
            </asp:DropDownList>
            <asp:DropDownList ID="DropDownList1" runat="server">
                <asp:ListItem>asc</asp:ListItem>
                <asp:ListItem>desc</asp:ListItem>
            </asp:DropDownList>
            <asp:Button ID="Button18" runat="server" Text="Button18" /><br />
            <asp:Label ID="Label19" runat="server" Text="keyword3"></asp:Label>
            <asp:TextBox ID="keyword3" runat="server"></asp:TextBox>
            <asp:Button ID="Button104" runat="server" Text="Button104" />
            <asp:Button ID="Button120" runat="server" Text="Button120" />
            <asp:Button ID="計算14" runat="server" Text="計算14" />
            <asp:Button ID="計算15" runat="server" Text="計算15" />
            <asp:Button ID="計算16" runat="server" Text="計算16" /><br />
            <asp:GridView ID="GridView2" runat="server"></asp:GridView><br />
            <asp:Label ID="Label20" runat="server" Text="topvalue2"></asp:Label>
            <asp:TextBox ID="topvalue2" runat="server"></asp:TextBox>
            <asp:HyperLink ID="HyperLink1" runat="server">HyperLink1</asp:HyperLink><br />
            <asp:DropDownList ID="tablename2" runat="server">
                <asp:ListItem>0</asp:ListItem>
                <asp:ListItem>1</asp:ListItem>
                <asp:ListItem>2</asp:ListItem>
                <asp:ListItem>3</asp:ListItem>
                <asp:ListItem>4</asp:ListItem>
                <asp:ListItem>5</asp:ListItem>
                <asp:ListItem>6</asp:ListItem>
                <asp:ListItem>7</asp:ListItem>
                <asp:ListItem>8</asp:ListItem>
                <asp:ListItem>9</asp:ListItem>
                <asp:ListItem>10</asp:ListItem>
                <asp:ListItem>11</asp:ListItem>
                <asp:ListItem>12</asp:ListItem>
                <asp:ListItem>13</asp:ListItem>
                <asp:ListItem>14</asp:ListItem>
                <asp:ListItem>15</asp:ListItem>
                <asp:ListItem>16</asp:ListItem>
                <asp:ListItem>17</asp:ListItem>
                <asp:ListItem>18</asp:ListItem>
                <asp:ListItem>19</asp:ListItem>
            </asp:DropDownList>
            <asp:Button ID="Button103" runat="server" Text="Button103" /><br />
            <asp:GridView ID="GridView7" runat="server" AutoGenerateSelectButton="True"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSource1" runat="server"></asp:SqlDataSource>
            <asp:GridView ID="GridView14" runat="server"></asp:GridView><br />
        </div>
    </form>
</body>
</html>
