' Button handlers that each run one fixed SELECT against the stockchangedate SQL Server database
' and bind the rows to GridViewone, which is then shown. The handlers share no state except
' GridViewone, and each builds its own connection, adapter and DataSet, so clicks can come in any
' order and the last click decides what the grid shows. Two handlers rank stocks by summed
' period-to-period changes in gold cross counts across five day views. Eight rank
' winnewdatechange1 by one period total, filtered by a minimum volume typed into the 總量 textbox.
' One joins winnew to a table picked in DropDownList3, and one filters a wide join of indicator
' tables on J-value and cross-count conditions.
Imports System.Data.SqlClient
Partial Public Class winnewdatechart
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Lists every stock found in all five day views and View_stockchange, ordered by the
    ''' foreign-investor four-period total, then the three-institution total, then the
    ''' investment-trust total.
    ''' </summary>
    Protected Sub Button158_Click(sender As Object, e As EventArgs) Handles Button158.Click
        ' Integrated Security=True makes the connection log in as the Windows identity the page
        ' runs under, so no credentials appear in the string.
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        ' Each 近4期 total adds four consecutive differences, which collapse to day1 minus day5. For
        ' example, counts 10, 8, 7, 7, 4 give 2+1+0+3 = 6 = 10-4, and the separate 近1期 to 近4期
        ' columns keep those four steps. The joins are chained on 股票代號 (day1 to day2, day2 to day3
        ' and so on), so a stock missing from any one view drops out. View_stockchange is matched
        ' on its 代號 column. TOP (100) PERCENT with ORDER BY here returns all rows in the stated
        ' order.
        Dim sqlstr As String = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, 
                            dbo.View_stockchange.總量, 
                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) 
                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) 
                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) 
                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) 
                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) 
                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) 
                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) 
                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, 
                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) 
                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) 
                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) 
                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, 
                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, 
                            dbo.View_day1winnew.日期, 
                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, 
                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, 
                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, 
                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, 
                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, 
                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, 
                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, 
                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, 
                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, 
                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, 
                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, 
                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信
FROM              dbo.View_day1winnew INNER JOIN
                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN
                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN
                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN
                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN
                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號
ORDER BY   近4期外資合計 DESC, 近4期三大法人合計 DESC,  近4期投信合計 DESC"
        ' The adapter gets the connection unopened. Fill opens it for the query and closes it
        ' again because it started closed, so the later Close finds it already closed.
        Dim dh As New SqlDataAdapter(sqlstr, cn)

        Dim Ds As New DataSet
        ' Rows land in a DataTable named 名稱. Binding the whole DataSet makes the grid use its
        ' first table, which is this one.
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        ' DataBind has already built the grid rows from the table, so releasing the connection,
        ' adapter and DataSet afterwards does not empty what is rendered.
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        ' This line runs only after Fill and DataBind succeed; if the query throws, the grid's
        ' visibility and content stay as an earlier click left them.
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs the same query as Button158 with the sort keys rotated: investment-trust total first,
    ''' then the three-institution total, then the foreign-investor total.
    ''' </summary>
    Protected Sub Button159_Click(sender As Object, e As EventArgs) Handles Button159.Click
        ' Every handler carries its own copy of this connection string, so changing the server or
        ' database means editing each one.
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        ' Only the ORDER BY differs from Button158's SQL, so a change to the column list,
        ' arithmetic or joins has to be made in both strings.
        Dim sqlstr As String = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, 
                            dbo.View_stockchange.總量, 
                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) 
                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) 
                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) 
                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) 
                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) 
                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) 
                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) 
                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, 
                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) 
                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) 
                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) 
                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, 
                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, 
                            dbo.View_day1winnew.日期, 
                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, 
                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, 
                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, 
                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, 
                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, 
                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, 
                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, 
                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, 
                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, 
                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, 
                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, 
                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信
FROM              dbo.View_day1winnew INNER JOIN
                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN
                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN
                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN
                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN
                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號
ORDER BY   近4期投信合計 DESC, 近4期三大法人合計 DESC,  近4期外資合計 DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)

        Dim Ds As New DataSet
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Joins winnew (alias a1) to whichever table the user picked in DropDownList3 (alias a2) on
    ''' a1.股票代號 = a2.代號, sorted by price cross count, volume cross count, then macd, all descending.
    ''' </summary>
    Protected Sub myselfselect_Click(sender As Object, e As EventArgs) Handles myselfselect.Click
        ' SelectedValue is an empty string when the list has no selection.
        Dim joinTable As String = DropDownList3.SelectedValue
        ' Returns and leaves the grid untouched when the value is empty or is not one of the
        ' list's own item values; only a value that passes this test reaches the SQL text.
        If String.IsNullOrEmpty(joinTable) OrElse DropDownList3.Items.FindByValue(joinTable) Is Nothing Then
            Return
        End If
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        ' The chosen value is concatenated into the FROM clause as a table name, because a command
        ' parameter cannot stand for a table name. The select-list columns carry no alias prefix,
        ' so SQL Server resolves each one by name across a1 and a2.
        Dim sqlstr As String = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 
                            集中度60日, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, [三大法人佔股本比%一天], 
                            [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, 合計五天, 法人十天, 主力十天, 
                            合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, 一週庫存比率, 二週庫存比率, 
                            三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 近二期增幅, 近三期增幅, 近四期增幅, 
                            近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 
                            券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期
FROM              winnew as a1  INNER JOIN " + joinTable + " as a2 ON a1.股票代號 = a2.代號
ORDER BY   a1.均價黃金交叉次數 DESC, a1.均量黃金交叉次數 DESC, a1.macd DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)

        Dim Ds As New DataSet
        ' If the SQL fails, Fill throws before the grid is touched, so the grid keeps whatever an
        ' earlier click put there.
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Button160 to Button167 share this query shape and differ only in the ranking column. This
    ''' one ranks winnewdatechange1 by the five-period average-price total and breaks ties with the
    ''' six-period total.
    ''' </summary>
    Protected Sub Button160_Click(sender As Object, e As EventArgs) Handles Button160.Click
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        ' ROW_NUMBER numbers rows from 1 by the ranking column alone, so values 30, 25, 25 get 1,
        ' 2, 3. The window does not fix the order between the two 25s, so 流水號 for tied rows need
        ' not follow the outer ORDER BY's tie-break.
        Dim sqlstr As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近5期均價合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 >= @minvolume)
ORDER BY   近5期均價合計 DESC, 近6期均價合計 DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)
        ' The textbox text goes in as a string parameter, and SQL Server converts it to compare
        ' against 總量. For example, "1000" keeps a row with 總量 1500 and drops one with 800.
        dh.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)

        Dim Ds As New DataSet
        ' A query that matches nothing still binds, giving the grid a table with zero rows.
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by the six-period average-price total and breaks ties with the seven-period total;
    ''' otherwise the same as Button160.
    ''' </summary>
    Protected Sub Button161_Click(sender As Object, e As EventArgs) Handles Button161.Click
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        Dim sqlstr As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近6期均價合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 >= @minvolume)
ORDER BY   近6期均價合計 DESC, 近7期均價合計 DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)
        dh.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)

        Dim Ds As New DataSet
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by the seven-period average-price total and breaks ties with the eight-period total.
    ''' </summary>
    Protected Sub Button162_Click(sender As Object, e As EventArgs) Handles Button162.Click
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        Dim sqlstr As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近7期均價合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 >= @minvolume)
ORDER BY   近7期均價合計 DESC, 近8期均價合計 DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)
        dh.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)

        Dim Ds As New DataSet
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by the eight-period average-price total with no secondary key, since 近8期 is the
    ''' longest period among the selected columns.
    ''' </summary>
    Protected Sub Button163_Click(sender As Object, e As EventArgs) Handles Button163.Click
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        Dim sqlstr As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近8期均價合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 >= @minvolume)
ORDER BY   近8期均價合計 DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)
        dh.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)

        Dim Ds As New DataSet
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' The volume counterpart of Button160: ranks by 近5期均量合計 and breaks ties with 近6期均量合計, using
    ''' the same 總量 threshold.
    ''' </summary>
    Protected Sub Button164_Click(sender As Object, e As EventArgs) Handles Button164.Click
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        Dim sqlstr As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近5期均量合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 >= @minvolume)
ORDER BY   近5期均量合計 DESC, 近6期均量合計 DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)
        dh.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)

        Dim Ds As New DataSet
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by the six-period volume total and breaks ties with the seven-period volume total.
    ''' </summary>
    Protected Sub Button165_Click(sender As Object, e As EventArgs) Handles Button165.Click
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        Dim sqlstr As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近6期均量合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 >= @minvolume)
ORDER BY   近6期均量合計 DESC, 近7期均量合計 DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)
        dh.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)

        Dim Ds As New DataSet
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by the seven-period volume total and breaks ties with the eight-period volume total.
    ''' </summary>
    Protected Sub Button166_Click(sender As Object, e As EventArgs) Handles Button166.Click
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        Dim sqlstr As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近7期均量合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 >= @minvolume)
ORDER BY   近7期均量合計 DESC, 近8期均量合計 DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)
        dh.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)

        Dim Ds As New DataSet
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by the eight-period volume total alone, with no tie-break key.
    ''' </summary>
    Protected Sub Button167_Click(sender As Object, e As EventArgs) Handles Button167.Click
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        Dim sqlstr As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近8期均量合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 >= @minvolume)
ORDER BY   近8期均量合計 DESC"
        Dim dh As New SqlDataAdapter(sqlstr, cn)
        dh.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)

        Dim Ds As New DataSet
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Screens for stocks meeting all of these: positive J values on the last three days, a
    ''' positive J-over-high difference, positive price and volume gold cross counts, and a MACD bar
    ''' value above -0.2. Results are sorted by price crosses, volume crosses and the J difference,
    ''' all descending.
    ''' </summary>
    Protected Sub Button168_Click(sender As Object, e As EventArgs) Handles Button168.Click
        Dim sqlconnection1 As String = "Data Source=stockdb.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(sqlconnection1)
        ' avggold is inner-joined to View_value, rsvjasc and macdchartable (the last on both code
        ' and date), so a stock needs a row in each. The RIGHT OUTER JOIN to View_basicinfo would
        ' keep unmatched basic-info rows, but the WHERE tests on avggold, rsvjasc and
        ' macdchartable are false on their NULLs and drop those rows. Columns from the LEFT OUTER
        ' JOIN tables come back NULL where a table has no row for the stock. DISTINCT merges rows
        ' that come out identical when a joined table matches a stock more than once.
        Dim sqlstr As String = "SELECT DISTINCT 
                            TOP (100) PERCENT View_basicinfo.名稱 AS 股票名稱, View_basicinfo.代號 AS 股票代號, View_basicinfo.成交價, 
                            View_basicinfo.漲跌, View_basicinfo.漲幅, View_basicinfo.總量, linedaysort.站均, avggold.均價黃金交叉次數, 
                            avggold.均量黃金交叉次數, avggold三大法人.三大法人黃金交叉次數, avggold三大法人.外資黃金交叉次數, 
                            avggold三大法人.投信黃金交叉次數, day1kd.k9, day1kd.d9, day1kd.週k9, day1kd.週d9, day1kd.月k9, day1kd.月d9, 
                            day1macd.macd, macdchartable.macd AS macd紅綠棒值, rsvjasc.當日J值一 AS 今日J值, 
                            rsvjasc.當日J值二 AS 前一日J值, rsvjasc.當日J值三 AS 前二日J值, rsvjasc.當日J值四 AS 前三日J值, 
                            rsvjasc.J值過高 AS J值過三日高差值, View_chips5table.集中度1日, View_chips5table.集中度5日, View_chips5table.集中度10日, 
                            View_chips5table.集中度20日, View_chips5table.集中度60日, View_value.本益比預估, View_value.本益比近四季, 
                            View_value.股價淨值比, View_value.現金殖利率, trend.一日漲幅, trend.三日漲幅, trend.五日漲幅, trend.十日漲幅, 
                            trend.二十日漲幅, trend.四十日漲幅, trend.六十日漲幅, todaydi.正DI, todaydi.負DI, todaydi.趨向ADX, 
                            todaydi.正趨百分比, todaydi.負趨百分比, todaydi.正負DI百分比, 主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            主力加法人佔股本比彙總.[主力佔股本比%一天], 主力加法人佔股本比彙總.合計一天, 
                            主力加法人佔股本比彙總.法人三天, 主力加法人佔股本比彙總.主力三天, 主力加法人佔股本比彙總.合計三天, 
                            主力加法人佔股本比彙總.法人五天, 主力加法人佔股本比彙總.主力五天, 主力加法人佔股本比彙總.合計五天, 
                            主力加法人佔股本比彙總.法人十天, 主力加法人佔股本比彙總.主力十天, 主力加法人佔股本比彙總.合計十天, 
                            主力加法人佔股本比彙總.法人二十天, 主力加法人佔股本比彙總.主力二十天, 主力加法人佔股本比彙總.合計二十天, 
                            主力加法人佔股本比彙總.法人預設, 主力加法人佔股本比彙總.主力預設, 主力加法人佔股本比彙總.合計預設, 
                            View_weekequity.一週庫存比率, View_weekequity.二週庫存比率, View_weekequity.三週庫存比率, 
                            View_weekequity.四週庫存比率, View_weekequity.五週庫存比率, View_weekequity.六週庫存比率, 
                            View_weekequity.七週庫存比率, View_weekequity.近二期增幅, View_weekequity.近三期增幅, 
                            View_weekequity.近四期增幅, View_weekequity.近五期增幅, View_weekequity.近六期增幅, 
                            View_weekequity.近七期增幅, View_weekequity.最新週, avggold融資券.資使用率, 
                            avggold融資券.資使用率黃金交叉次數, avggold融資券.券使用率, avggold融資券.券使用率黃金交叉次數, 
                            avggold融資券.券資比, avggold融資券.券資比黃金交叉次數, avggold.產業分類, avggold.交易所分類, 
                            avggold.股本億, avggold.日期
FROM              avggold INNER JOIN
                            View_value ON avggold.股票代號 = View_value.代號 INNER JOIN
                            rsvjasc ON avggold.股票代號 = rsvjasc.代號 INNER JOIN
                            macdchartable ON avggold.股票代號 = macdchartable.股票代號 AND 
                            avggold.日期 = macdchartable.日期 LEFT OUTER JOIN
                            View_chips5table ON avggold.股票代號 = View_chips5table.代號 RIGHT OUTER JOIN
                            View_basicinfo ON avggold.股票代號 = View_basicinfo.代號 LEFT OUTER JOIN
                            avggold融資券 ON avggold.股票代號 = avggold融資券.代號 LEFT OUTER JOIN
                            View_weekequity ON avggold.股票代號 = View_weekequity.代號 LEFT OUTER JOIN
                            linedaysort ON avggold.股票代號 = linedaysort.代號 LEFT OUTER JOIN
                            day1macd ON avggold.股票代號 = day1macd.股票代號 LEFT OUTER JOIN
                            day1kd ON avggold.股票代號 = day1kd.股票代號 LEFT OUTER JOIN
                            avggold三大法人 ON avggold.股票代號 = avggold三大法人.股票代號 LEFT OUTER JOIN
                            主力加法人佔股本比彙總 ON avggold.股票代號 = 主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            todaydi ON avggold.股票代號 = todaydi.股票代號 LEFT OUTER JOIN
                            trend ON avggold.股票代號 = trend.代號
WHERE          (rsvjasc.J值過高 > 0) AND (rsvjasc.J值day1 > 0) AND (rsvjasc.J值day2 > 0) AND (rsvjasc.J值day3 > 0) AND 
                            (avggold.均價黃金交叉次數 > 0) AND (avggold.均量黃金交叉次數 > 0) AND (macdchartable.macd > -0.2)
ORDER BY   avggold.均價黃金交叉次數 DESC, avggold.均量黃金交叉次數 DESC, J值過三日高差值 DESC"
        ' ORDER BY can use the alias J值過三日高差值 because SQL Server resolves select-list aliases
        ' there. WHERE cannot, which is why the filter names rsvjasc.J值過高 directly.
        Dim dh As New SqlDataAdapter(sqlstr, cn)

        Dim Ds As New DataSet
        ' Filtering, DISTINCT and sorting all run on the server, so the grid receives the final
        ' row set in display order.
        dh.Fill(Ds, "名稱")
        Me.GridViewone.DataSource = Ds
        Me.GridViewone.DataBind()
        cn.Close()
        dh.Dispose()
        Ds.Dispose()
        Me.GridViewone.Visible = True
    End Sub
End Class
