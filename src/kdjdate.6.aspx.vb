Imports System.Data.SqlClient
Imports System.Security
Imports System.Web.UI
Imports System.Web
Partial Public Class kdjdate
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Builds one PIVOT query over 23 date columns (today and the 22 calendar days before it) from
    ''' the table chosen in DropDownList2, and binds the result to GridView7, sorted descending by
    ''' the column named in 起.
    ''' </summary>
    Protected Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click

        ' Visibility is switched before anything else. On the Case Else path GridView7 is shown
        ' but not rebound.
        GridView2.Visible = False
        ' Both visibility flags are written on every click, before the dropdown value is checked,
        ' so GridView2 ends up hidden even when the choice is rejected further down.
        GridView7.Visible = True


        ' t11 is the anchor for today's key. It is the only one of the 23 dates read without an
        ' AddDays offset.
        Dim t11 As Date
        ' Assigning the Integer returned by Year to a String converts it to plain digits with no
        ' padding, so 5 becomes "5". This implicit conversion needs Option Strict Off.
        Dim year11 As String = Now().Year
        Dim month1 As String = Now().Month
        Dim day11 As String = Now().Day

        ' Date.Now reads the web server's local clock, so "today" and every earlier day follow the
        ' server's time zone, not the browser's. Only Year, Month and Day are read later, so the
        ' time of day never reaches a key.
        t11 = Date.Now
        ' AddDays handles month and year ends by itself. Run on the first day of a month, t1 is
        ' the last day of the month before. Run on the first day of a year, t1 has month 12 and
        ' the previous year.
        Dim t1 As Date
        ' Offsets are calendar days, not trading days. Weekend and holiday keys are still
        ' requested and come back as all-NULL columns when the table has no rows for them.
        t1 = Date.Now.AddDays(-1)
        ' t2, two calendar days back, is the date whose padded key is also written to session
        ' further down.
        Dim t2 As Date
        t2 = Date.Now.AddDays(-2)
        Dim t3 As Date
        t3 = Date.Now.AddDays(-3)
        ' Each offset is applied to a fresh Date.Now rather than to t11, so every t variable
        ' carries its own time of day. Only its date parts are used.
        Dim t4 As Date
        t4 = Date.Now.AddDays(-4)
        Dim t5 As Date
        t5 = Date.Now.AddDays(-5)
        Dim t6 As Date
        t6 = Date.Now.AddDays(-6)
        Dim t7 As Date
        ' Seven calendar days back always lands on the same weekday as today, so this column and
        ' today's column share a weekday.
        t7 = Date.Now.AddDays(-7)
        Dim t8 As Date
        t8 = Date.Now.AddDays(-8)
        Dim t9 As Date
        t9 = Date.Now.AddDays(-9)
        Dim t10 As Date
        ' t10 is the last variable whose digit equals its offset. The run that follows uses new
        ' names.
        t10 = Date.Now.AddDays(-10)
        ' t21 through t32 hold offsets -11 through -22. The digits in these names do not match the
        ' offset.
        Dim t21 As Date
        ' Offset -11 from day 15 of a month gives day 4 of the same month. From day 5 of a month
        ' it crosses into the month before, and AddDays supplies that month's length.
        t21 = Date.Now.AddDays(-11)
        Dim t22 As Date
        t22 = Date.Now.AddDays(-12)
        Dim t23 As Date
        t23 = Date.Now.AddDays(-13)
        Dim t24 As Date
        ' Fourteen days back is again today's weekday, two weeks earlier.
        t24 = Date.Now.AddDays(-14)
        Dim t25 As Date
        t25 = Date.Now.AddDays(-15)
        Dim t26 As Date
        t26 = Date.Now.AddDays(-16)
        Dim t27 As Date
        t27 = Date.Now.AddDays(-17)
        Dim t28 As Date
        t28 = Date.Now.AddDays(-18)
        Dim t29 As Date
        t29 = Date.Now.AddDays(-19)
        Dim t30 As Date
        t30 = Date.Now.AddDays(-20)
        Dim t31 As Date
        t31 = Date.Now.AddDays(-21)
        Dim t32 As Date
        ' Offset -22 is the oldest date in the window. From day 15 of month 3 in a non-leap year
        ' it gives day 21 of month 2, whose key ends in "0221".
        t32 = Date.Now.AddDays(-22)


        ' Integer-to-String conversion gives no leading zero. Month 3 becomes "3", which the
        ' padding below turns into "03", so every key is eight characters.
        Dim year As String = t11.Year
        ' The year needs no padding because any current date has a four-digit year. Year plus two
        ' two-digit parts gives the eight-character key.
        Dim month As String = t11.Month
        Dim day As String = t11.Day

        ' A month or day is always one or two digits, so the Case 2 branch leaves the value
        ' unchanged and no other length occurs.
        Select Case Len(month)
            ' Example: month 3 has length 1 and becomes "03". Month 11 has length 2 and falls into
            ' the empty Case 2, staying "11".
            Case 1
                month = "0" & month
            Case 2

        End Select

        ' Example: day 9 becomes "09", so the key for the ninth ends in "09" whatever the month.
        Select Case Len(day)
            Case 1
                day = "0" & day
            Case 2

        End Select

        ' The same padding is repeated for each of the 22 earlier dates. Each block must produce
        ' exactly the key format stored in the source tables, or that column stays NULL.
        Dim year1 As String = t1.Year
        ' month1day1 holds only the month of t1, even though "day" appears in its name. The day is
        ' held in day1.
        Dim month1day1 As String = t1.Month
        Dim day1 As String = t1.Day

        ' Same padding as for today's month. For t1, month 12 stays "12" and month 1 becomes "01".
        Select Case Len(month1day1)
            Case 1
                month1day1 = "0" & month1day1
            Case 2

        End Select

        Select Case Len(day1)
            Case 1
                day1 = "0" & day1
            Case 2

        End Select

        ' These parts are padded before the session write below, so the stored value is the full
        ' eight-character key. For example, month 3 and day 5 give year & "0305".
        Dim year2 As String = t2.Year
        Dim month2day2 As String = t2.Month
        Dim day2 As String = t2.Day

        Select Case Len(month2day2)
            Case 1
                month2day2 = "0" & month2day2
            Case 2

        End Select

        Select Case Len(day2)
            Case 1
                day2 = "0" & day2
            Case 2

        End Select

        ' This session key holds the key for two days back (t2). It is written before the query is
        ' built, so it is set even when the dropdown value matches no case.
        Session("mygoldday前一天") = year2 & month2day2 & day2

        ' Offsets -3 through -10 follow, one block per date. Each block reads only its own t
        ' variable, so the parts of one key never mix two dates.
        Dim year3 As String = t3.Year
        Dim month3day3 As String = t3.Month
        Dim day3 As String = t3.Day

        Select Case Len(month3day3)
            Case 1
                month3day3 = "0" & month3day3
            Case 2

        End Select

        Select Case Len(day3)
            Case 1
                day3 = "0" & day3
            Case 2

        End Select

        ' When the window crosses a year end, year4 can differ from year. Every key builds its
        ' year from its own date, so a column from the old year keeps the old year's digits.
        Dim year4 As String = t4.Year
        Dim month4day4 As String = t4.Month
        Dim day4 As String = t4.Day

        Select Case Len(month4day4)
            Case 1
                month4day4 = "0" & month4day4
            Case 2

        End Select

        Select Case Len(day4)
            Case 1
                day4 = "0" & day4
            Case 2

        End Select

        ' Padding here follows the same two-case rule. A month or day outside one or two digits
        ' cannot come from a Date.
        Dim year5 As String = t5.Year
        Dim month5day5 As String = t5.Month
        Dim day5 As String = t5.Day

        Select Case Len(month5day5)
            Case 1
                month5day5 = "0" & month5day5
            Case 2

        End Select

        Select Case Len(day5)
            Case 1
                day5 = "0" & day5
            Case 2

        End Select

        Dim year6 As String = t6.Year
        Dim month6day6 As String = t6.Month
        Dim day6 As String = t6.Day

        Select Case Len(month6day6)
            Case 1
                month6day6 = "0" & month6day6
            Case 2

        End Select

        Select Case Len(day6)
            Case 1
                day6 = "0" & day6
            Case 2

        End Select

        ' This key is for the date seven days back, the same weekday as today's column.
        Dim year7 As String = t7.Year
        Dim month7day7 As String = t7.Month
        Dim day7 As String = t7.Day

        Select Case Len(month7day7)
            Case 1
                month7day7 = "0" & month7day7
            Case 2

        End Select

        Select Case Len(day7)
            Case 1
                day7 = "0" & day7
            Case 2

        End Select

        ' Offsets -8 and -9 follow the same pattern and produce keys for the corresponding columns
        ' of the pivot.
        Dim year8 As String = t8.Year
        Dim month8day8 As String = t8.Month
        Dim day8 As String = t8.Day

        Select Case Len(month8day8)
            Case 1
                month8day8 = "0" & month8day8
            Case 2

        End Select

        Select Case Len(day8)
            Case 1
                day8 = "0" & day8
            Case 2

        End Select

        Dim year9 As String = t9.Year
        Dim month9day9 As String = t9.Month
        Dim day9 As String = t9.Day

        Select Case Len(month9day9)
            Case 1
                month9day9 = "0" & month9day9
            Case 2

        End Select

        Select Case Len(day9)
            Case 1
                day9 = "0" & day9
            Case 2

        End Select

        ' t10's key can carry a different month, and even a different year, from today's key when
        ' a ten-day span crosses a month or year end. All three parts come from t10, so the key is
        ' still a real calendar date.
        Dim year10 As String = t10.Year
        Dim month10day10 As String = t10.Month
        Dim day10 As String = t10.Day

        Select Case Len(month10day10)
            Case 1
                month10day10 = "0" & month10day10
            Case 2

        End Select

        Select Case Len(day10)
            Case 1
                day10 = "0" & day10
            Case 2

        End Select

        ' From here the names with an "a" suffix are filled from t21 onward. year11a is the year
        ' of offset -11, not the year of t11.
        Dim year11a As String = t21.Year
        Dim month11aday11a As String = t21.Month
        Dim day11a As String = t21.Day

        Select Case Len(month11aday11a)
            Case 1
                month11aday11a = "0" & month11aday11a
            Case 2

        End Select

        Select Case Len(day11a)
            Case 1
                day11a = "0" & day11a
            Case 2

        End Select

        ' Offset -12. This is the third key on the query line that holds three keys.
        Dim year12a As String = t22.Year
        Dim month12aday12a As String = t22.Month
        Dim day12a As String = t22.Day

        Select Case Len(month12aday12a)
            Case 1
                month12aday12a = "0" & month12aday12a
            Case 2

        End Select

        Select Case Len(day12a)
            Case 1
                day12a = "0" & day12a
            Case 2

        End Select

        Dim year13a As String = t23.Year
        Dim month13aday13a As String = t23.Month
        Dim day13a As String = t23.Day

        Select Case Len(month13aday13a)
            Case 1
                month13aday13a = "0" & month13aday13a
            Case 2

        End Select

        Select Case Len(day13a)
            Case 1
                day13a = "0" & day13a
            Case 2

        End Select

        ' Offset -14 produces the key two weeks before today's, on the same weekday.
        Dim year14a As String = t24.Year
        Dim month14aday14a As String = t24.Month
        Dim day14a As String = t24.Day

        Select Case Len(month14aday14a)
            Case 1
                month14aday14a = "0" & month14aday14a
            Case 2

        End Select

        Select Case Len(day14a)
            Case 1
                day14a = "0" & day14a
            Case 2

        End Select

        Dim year15a As String = t25.Year
        Dim month15aday15a As String = t25.Month
        Dim day15a As String = t25.Day

        Select Case Len(month15aday15a)
            Case 1
                month15aday15a = "0" & month15aday15a
            Case 2

        End Select

        Select Case Len(day15a)
            Case 1
                day15a = "0" & day15a
            Case 2

        End Select

        ' Offset -16. As in every block, month and day are padded separately, so a month of "1"
        ' and a day of "12" give "0112", never "112".
        Dim year16a As String = t26.Year
        Dim month16aday16a As String = t26.Month
        Dim day16a As String = t26.Day

        Select Case Len(month16aday16a)
            Case 1
                month16aday16a = "0" & month16aday16a
            Case 2

        End Select

        Select Case Len(day16a)
            Case 1
                day16a = "0" & day16a
            Case 2

        End Select

        Dim year17a As String = t27.Year
        Dim month17aday17a As String = t27.Month
        Dim day17a As String = t27.Day

        Select Case Len(month17aday17a)
            Case 1
                month17aday17a = "0" & month17aday17a
            Case 2

        End Select

        Select Case Len(day17a)
            Case 1
                day17a = "0" & day17a
            Case 2

        End Select

        ' Offset -18. A month end inside the window produces consecutive keys such as one ending
        ' "01" followed by one ending with the previous month's last day.
        Dim year18a As String = t28.Year
        Dim month18aday18a As String = t28.Month
        Dim day18a As String = t28.Day

        Select Case Len(month18aday18a)
            Case 1
                month18aday18a = "0" & month18aday18a
            Case 2

        End Select

        Select Case Len(day18a)
            Case 1
                day18a = "0" & day18a
            Case 2

        End Select

        Dim year19a As String = t29.Year
        Dim month19aday19a As String = t29.Month
        Dim day19a As String = t29.Day

        Select Case Len(month19aday19a)
            Case 1
                month19aday19a = "0" & month19aday19a
            Case 2

        End Select

        Select Case Len(day19a)
            Case 1
                day19a = "0" & day19a
            Case 2

        End Select

        ' Offset -20. The order of keys in the query later follows these offsets, newest first.
        Dim year20a As String = t30.Year
        Dim month20aday20a As String = t30.Month
        Dim day20a As String = t30.Day

        Select Case Len(month20aday20a)
            Case 1
                month20aday20a = "0" & month20aday20a
            Case 2

        End Select

        Select Case Len(day20a)
            Case 1
                day20a = "0" & day20a
            Case 2

        End Select

        Dim year21a As String = t31.Year
        Dim month21aday21a As String = t31.Month
        Dim day21a As String = t31.Day

        Select Case Len(month21aday21a)
            Case 1
                month21aday21a = "0" & month21aday21a
            Case 2

        End Select

        Select Case Len(day21a)
            Case 1
                day21a = "0" & day21a
            Case 2

        End Select

        ' The last block, offset -22, gives both the oldest pivot column and the value of the
        ' second session key below.
        Dim year22a As String = t32.Year
        Dim month22aday22a As String = t32.Month
        Dim day22a As String = t32.Day

        Select Case Len(month22aday22a)
            Case 1
                month22aday22a = "0" & month22aday22a
            Case 2

        End Select

        Select Case Len(day22a)
            Case 1
                day22a = "0" & day22a
            Case 2

        End Select


        ' Holds the key for 22 days back, the oldest column in the window. Like the key above, it
        ' is stored before the Select Case, so the Case Else path also sets it.
        Session("mygoldday") = year22a & month22aday22a & day22a

        ' The string assigned next names the server and the catalog that holds every table read in
        ' the branches.
        Dim connect As String

        ' Integrated Security connects as the Windows identity the worker process runs under. That
        ' identity needs read access to every table named below.
        connect = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"

        ' The connection is not opened here. SqlDataAdapter.Fill opens a closed connection itself
        ' and closes it again when done.
        Dim bank As New SqlConnection(connect)
        ' Starts empty, and exactly one Case appends to it. A click therefore sends a single
        ' SELECT statement, or nothing if Case Else exits first.
        Dim sqlstr23 As String = ""
        ' Doubling "]" keeps the text inside the bracketed identifier it is placed in at the ORDER
        ' BY. The same value is used by every branch below.
        Dim sortColumn As String = Replace(起.Text, "]", "]]")

        ' Matching is on the exact item text, including the Chinese labels. Renaming a list item
        ' without changing its Case string sends it to Case Else.
        Select Case DropDownList2.Text
            ' DropDownList2.Text returns the selected item's Value. These case strings must match
            ' each item's Value, which equals its displayed text only when no separate value is
            ' set.
            Case "kdj25"
                ' The select list and the IN list must name the same 23 keys. A key in the select
                ' list that is missing from IN is an invalid-column error. The select order sets
                ' the grid's column order, newest first.
                sqlstr23 &= "select 名稱,[" & year & month & day & "],[" & year1 & month1day1 & day1
                ' Each fragment begins with "]," to close the previous key's bracket and ends with
                ' "[", which is left open. The brackets balance only once the "]" at the start of
                ' the from fragment is appended.
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                ' This line carries three keys, offsets -10, -11 and -12. All the other lines
                ' carry two, giving 23 keys: today plus 22 earlier days.
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                ' This fragment ends with an open bracket around the offset -22 key. The leading
                ' "]" of the next fragment closes it.
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' The derived table keeps only name, value and date because PIVOT groups by every
                ' column it does not pivot on. An extra column here would split one stock across
                ' several result rows.
                sqlstr23 &= "] from (Select 名稱,[當日J值],日期  from [kdjdate25]) As s1 pivot(sum([當日J值]) For 日期 In ("
                ' Each bracketed key here is both an output column name and the value matched
                ' against 日期. Only rows whose date equals the eight-digit text (for example year &
                ' "0305") land in a column.
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                ' sum(...) means two source rows for the same stock and key appear as one added
                ' value. A stock with no row for a key shows NULL in that column, not zero.
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                ' In the closing "]))", the bracket ends the offset -22 key, the first parenthesis
                ' ends the IN list and the second ends pivot(...).
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' p1.[...] must name a column of the pivot result, one of the 23 date keys or 名稱.
                ' Any other text raises an invalid-column error when Fill runs.
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"


            ' The key fragments are repeated in full in every branch. Widening or narrowing the
            ' window means changing both lists in each of the ten branches.
            Case "kdj50"

                sqlstr23 &= "select 名稱,[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Same query shape as the kdj25 branch, only the source table differs.
                sqlstr23 &= "] from (Select 名稱,[當日J值],日期  from [kdjdate50]) As s1 pivot(sum([當日J值]) For 日期 In ("
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' In SQL Server a descending sort puts NULLs last, so stocks with no value on the
                ' chosen date fall to the bottom of the grid. Sorting by 名稱 orders the names
                ' descending by the column's collation.
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"

            ' Same query shape as kdj25, reading [kdjdate75]. The output columns are again 名稱 and
            ' the 23 keys.
            Case "kdj75"


                sqlstr23 &= "select 名稱,[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Same query shape as the kdj25 branch, only the source table differs.
                sqlstr23 &= "] from (Select 名稱,[當日J值],日期  from [kdjdate75]) As s1 pivot(sum([當日J值]) For 日期 In ("
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Valid sort texts for this branch are 名稱 and the 23 date keys, the same as for
                ' the other kdj branches.
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"

            ' Reads [kdjdate100] with the same column names, so any sort text accepted by the
            ' kdj25 branch is accepted here too.
            Case "kdj100"


                sqlstr23 &= "select 名稱,[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Same query shape as the kdj25 branch, only the source table differs.
                sqlstr23 &= "] from (Select 名稱,[當日J值],日期  from [kdjdate100]) As s1 pivot(sum([當日J值]) For 日期 In ("
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"


            ' The case string and the table name share the same suffix. [kdjdate100反轉] is a
            ' separate table from [kdjdate100] and is bracketed like the others.
            Case "kdj100反轉"


                sqlstr23 &= "select 名稱,[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Same query shape as the kdj25 branch, only the source table differs.
                sqlstr23 &= "] from (Select 名稱,[當日J值],日期  from [kdjdate100反轉]) As s1 pivot(sum([當日J值]) For 日期 In ("
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"



            ' This branch and the next two pivot word1 by 時間戳記 instead of 當日J值 by 日期. The outer
            ' column 名稱 is replaced by name1 under an alias.
            Case "三大法人買賣超張數"

                ' name1 is aliased only in the outer select list. ORDER BY p1.[...] sees the pivot
                ' column name1, not the alias 股票名稱代號.
                sqlstr23 &= "select name1 as 股票名稱代號,[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Source columns are name1, word1 and 時間戳記. 時間戳記 values must be the same
                ' eight-digit keys for the pivot to match them.
                sqlstr23 &= "] from (Select name1,word1,時間戳記  from poema150_5) As s1 pivot(sum(word1) For 時間戳記 In ("
                ' The IN list is built by the same fragments as in the kdj branches, so the 23
                ' keys are identical across all branches for one click.
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' For the three name1 branches, the accepted sort texts are name1 and the date
                ' keys. The text 名稱, valid for the kdj tables, names no column here and makes Fill
                ' fail.
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"


            ' Reads poema150_6 with the same three source columns. A stock with rows in the table
            ' but none inside the window still appears, with all 23 columns NULL.
            Case "投信持股比率"

                sqlstr23 &= "select name1 as 股票名稱代號,[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Same shape as the branch above, reading poema150_6.
                sqlstr23 &= "] from (Select name1,word1,時間戳記  from poema150_6) As s1 pivot(sum(word1) For 時間戳記 In ("
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"


            ' Reads poema150_7. The grid shows the alias 股票名稱代號, while sorting still has to use
            ' name1.
            Case "外資持股比率"

                sqlstr23 &= "select name1 as 股票名稱代號,[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Same shape as the branch above, reading poema150_7.
                sqlstr23 &= "] from (Select name1,word1,時間戳記  from poema150_7) As s1 pivot(sum(word1) For 時間戳記 In ("
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' A descending sort on a date key puts this table's largest word1 sums for that
                ' day at the top.
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"


            ' Returns 股票名稱 without an alias. 股票名稱 is therefore both the grid's name column and a
            ' valid sort text, while 名稱 and name1 are not.
            Case "四季紅"


                sqlstr23 &= "select 股票名稱,[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Pivots 集中度一日 by 日期 and groups by 股票名稱 alone.
                sqlstr23 &= "] from (Select 股票名稱,集中度一日,日期  from poema150_test) As s1 pivot(sum(集中度一日) For 日期 In ("
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Sort texts accepted here are 股票名稱 and the 23 keys.
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"

            ' This is the only branch whose output has two leading non-date columns before the 23
            ' keys.
            Case "黃金交叉"


                ' 股票代號 stays in the derived table, so this pivot groups by name and code together.
                ' A name with two codes gives two rows.
                sqlstr23 &= "select 股票名稱,股票代號,[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Rows with 均價黃金交叉次數 of zero or less are dropped before pivoting. Those dates show
                ' NULL, and a stock with no positive count in the window is absent from the grid.
                sqlstr23 &= "] from (Select 股票名稱,股票代號,均價黃金交叉次數,日期  from winnewdate where 均價黃金交叉次數 >0) As s1 pivot(sum(均價黃金交叉次數) For 日期 In ("
                ' Only dates whose count passed the filter can fill a column. A key is NULL both
                ' when the stock had no row that day and when its count was zero or less.
                sqlstr23 &= "[" & year & month & day & "],[" & year1 & month1day1 & day1
                sqlstr23 &= "],[" & year2 & month2day2 & day2 & "],[" & year3 & month3day3 & day3
                sqlstr23 &= "],[" & year4 & month4day4 & day4 & "],[" & year5 & month5day5 & day5
                sqlstr23 &= "],[" & year6 & month6day6 & day6 & "],[" & year7 & month7day7 & day7
                sqlstr23 &= "],[" & year8 & month8day8 & day8 & "],[" & year9 & month9day9 & day9
                sqlstr23 &= "],[" & year10 & month10day10 & day10 & "],[" & year11a & month11aday11a & day11a & "],[" & year12a & month12aday12a & day12a
                sqlstr23 &= "],[" & year13a & month13aday13a & day13a & "],[" & year14a & month14aday14a & day14a
                sqlstr23 &= "],[" & year15a & month15aday15a & day15a & "],[" & year16a & month16aday16a & day16a
                sqlstr23 &= "],[" & year17a & month17aday17a & day17a & "],[" & year18a & month18aday18a & day18a
                sqlstr23 &= "],[" & year19a & month19aday19a & day19a & "],[" & year20a & month20aday20a & day20a
                sqlstr23 &= "],[" & year21a & month21aday21a & day21a & "],[" & year22a & month22aday22a & day22a
                ' Here 股票代號 is an accepted sort text as well as 股票名稱 and the date keys.
                sqlstr23 &= "])) As p1 order by p1.[" & sortColumn & "] " & "desc"


            ' Reached when the selected value matches none of the ten case strings, for example
            ' when a list item was added without a matching branch.
            Case Else

                ' Writes the message into the response and returns before any database work. No
                ' query runs and GridView7 keeps whatever it last bound.
                Response.Write("請重新選取其他選項")
                ' The SqlConnection created above was never opened on this path, so leaving here
                ' has no open connection to close.
                Exit Sub

        End Select

        ' This constructor wraps sqlstr23 in a SelectCommand on bank. The Connect Timeout of 15 in
        ' the connection string limits only opening the connection, while the command uses its
        ' default timeout of 30 seconds.
        Dim ds23 As New SqlDataAdapter(sqlstr23, bank)
        ' The DataSet receives one table per result set, and this query returns one.
        Dim dd23 As New DataSet

        ' The table is named "名稱" in every branch. The lookup below uses the same name and gets
        ' Nothing if the two strings differ.
        ds23.Fill(dd23, "名稱")
        ' If Fill raised an error (bad sort column, no connection), execution never gets here. The
        ' exception leaves the handler, and GridView7 keeps its previous rows.
        Dim dtidt As DataTable
        ' Fill created the table under the name it was given, so this lookup finds it. Its rows
        ' are one per distinct grouping value of the pivot, and it can hold zero rows when the
        ' source table is empty.
        dtidt = dd23.Tables("名稱")
        ' Setting DataSource only stores the reference. The rows are read when DataBind runs next.
        GridView7.DataSource = dtidt
        ' After binding, the grid holds this click's rows. A later click rebuilds the query from
        ' the clock, so the columns shift by one day after midnight.
        GridView7.DataBind()
        ' Fill has already closed the connection it opened. This Close does nothing further on
        ' that path.
        bank.Close()
        ' Disposal comes after DataBind, which has already read every row out of the DataTable.
        ds23.Dispose()
        ' The DataSet is disposed last, after the grid no longer needs the table it contained.
        dd23.Dispose()
    End Sub

End Class
