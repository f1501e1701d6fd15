' Builds date strings in yyyyMMdd form from the server clock when 計算15 is clicked. The handler
' pads today's month and day to two digits, writes year, month and day to 起.Text, and writes
' December 31 of the current year to 迄.Text. It then repeats the padding on a second set of
' variables built from the previous day's number. In that second set, day 0 (the 1st of a month)
' is replaced by the last day of the previous month through a month-length table. Every value is
' held as a String but is compared with numbers, which relies on implicit conversion.
Imports System.Data.SqlClient
Imports System.Web.UI.DataVisualization.Charting

Partial Public Class kdjdate
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Reads Now separately for each value and works on strings. Each Integer from Now becomes its
    ''' decimal text on assignment, so Len gives the digit count used for padding.
    ''' </summary>
    Protected Sub 計算15_Click(sender As Object, e As EventArgs) Handles 計算15.Click
        Dim strYear As String
        Dim strMonth As String
        ' Holds the previous month number as text. In January it is "0", which matches no Case in
        ' the tables below, so month and day are left unchanged then.
        Dim strMonthp As String
        Dim strDay As String
        Dim strDayp As String
        Dim strDaysp As String
        Dim str迄 As String
        Dim strsYear As String
        Dim strsMonth As String
        Dim strsMonthp As String
        Dim strsDay As String
        Dim strsDayp As String
        Dim strsDaysp As String
        Dim strs迄 As String
        strYear = Now.Year
        strMonth = Now.Month
        strMonthp = Now.Month - 1
        strDay = Now.Day
        ' Starts as today's day, 1 to 31, so after padding it is "01" to "31".
        strDayp = Now.Day
        strDaysp = Now.Day - 1

        ' The end value is December 31 of the current year, e.g. yyyy1231, whatever today's month
        ' and day are.
        str迄 = Now.Year & "1231"

        ' The month is 1 to 12, so its text is one or two characters long. One digit gets a
        ' leading zero (3 becomes "03") and two digits pass through, giving a fixed-width MM part.
        Select Case Len(strMonth)
            Case 1
                strMonth = "0" & strMonth
            Case 2
                strMonth = strMonth
        End Select

        ' Same two-digit padding for the day, e.g. 7 becomes "07".
        Select Case Len(strDayp)
            Case 1
                strDayp = "0" & strDayp
            Case 2
                strDayp = strDayp
        End Select
        ' The tables below run only when the day text is "00" or "-1". With strDayp taken from
        ' Now.Day and padded, it holds "01" to "31" here, so 起 receives today's year, month and
        ' day.
        If strDayp = "00" Then
            ' Compares the string numerically with 10. Months 10 to 12 already have two digits and
            ' are copied as they are. Months 1 to 9 take the Else branch, which prefixes "0".
            If strMonthp >= 10 Then

                ' Table of month lengths: 31 for long months, 30 for April, June, September and
                ' November, and a fixed 28 for February with no leap-year check. The month is
                ' replaced with the previous month, so the date moves back one month. Assigned day
                ' values are Integers turned back into text without padding, which keeps two
                ' digits because every length is at least 27.
                Select Case strMonthp
                    Case 1
                        strDayp = 31
                        strMonth = strMonthp

                    Case 2
                        strDayp = 28
                        strMonth = strMonthp

                    Case 3
                        strDayp = 31
                        strMonth = strMonthp

                    Case 4
                        strDayp = 30
                        strMonth = strMonthp
                    Case 5
                        strDayp = 31
                        strMonth = strMonthp
                    Case 6
                        strDayp = 30
                        strMonth = strMonthp
                    Case 7
                        strDayp = 31
                        strMonth = strMonthp
                    Case 8
                        strDayp = 31
                        strMonth = strMonthp
                    Case 9
                        strDayp = 30
                        strMonth = strMonthp
                    Case 10
                        strDayp = 31
                        strMonth = strMonthp
                    Case 11
                        strDayp = 30
                        strMonth = strMonthp
                    Case 12
                        strDayp = 31
                        strMonth = strMonthp
                End Select
            Else
                ' Same lengths as above, but the month gets a leading zero. For example, previous
                ' month 4 gives strDayp 30 and strMonth "04".
                Select Case strMonthp
                    Case 1
                        strDayp = 31
                        strMonth = "0" & strMonthp
                    Case 2
                        strDayp = 28
                        strMonth = "0" & strMonthp
                    Case 3
                        strDayp = 31
                        strMonth = "0" & strMonthp
                    Case 4
                        strDayp = 30
                        strMonth = "0" & strMonthp
                    Case 5
                        strDayp = 31
                        strMonth = "0" & strMonthp
                    Case 6
                        strDayp = 30
                        strMonth = "0" & strMonthp
                    Case 7
                        strDayp = 31
                        strMonth = "0" & strMonthp
                    Case 8
                        strDayp = 31
                        strMonth = "0" & strMonthp
                    Case 9
                        strDayp = 30
                        strMonth = "0" & strMonthp
                    Case 10
                        strDayp = 31
                        strMonth = "0" & strMonthp
                    Case 11
                        strDayp = 30
                        strMonth = "0" & strMonthp
                    Case 12
                        strDayp = 31
                        strMonth = "0" & strMonthp
                End Select
            End If
        ElseIf strDayp = "-1" Then
            ' For "-1" the tables hold each month's length minus one, i.e. the day before the
            ' last: 30 for a 31-day month, 29 for a 30-day month and 27 for February.
            If strMonthp >= 10 Then

                Select Case strMonthp
                    Case 1
                        strDayp = 30
                        strMonth = strMonthp

                    Case 2
                        strDayp = 27
                        strMonth = strMonthp

                    Case 3
                        strDayp = 30
                        strMonth = strMonthp

                    Case 4
                        strDayp = 29
                        strMonth = strMonthp
                    Case 5
                        strDayp = 30
                        strMonth = strMonthp
                    Case 6
                        strDayp = 29
                        strMonth = strMonthp
                    Case 7
                        strDayp = 30
                        strMonth = strMonthp
                    Case 8
                        strDayp = 30
                        strMonth = strMonthp
                    Case 9
                        strDayp = 29
                        strMonth = strMonthp
                    Case 10
                        strDayp = 30
                        strMonth = strMonthp
                    Case 11
                        strDayp = 29
                        strMonth = strMonthp
                    Case 12
                        strDayp = 30
                        strMonth = strMonthp
                End Select
            Else
                ' Zero-prefixed variant of the minus-one table; previous month 6 gives day 29 and
                ' month "06".
                Select Case strMonthp
                    Case 1
                        strDayp = 30
                        strMonth = "0" & strMonthp

                    Case 2
                        strDayp = 27
                        strMonth = "0" & strMonthp

                    Case 3
                        strDayp = 30
                        strMonth = "0" & strMonthp

                    Case 4
                        strDayp = 29
                        strMonth = "0" & strMonthp
                    Case 5
                        strDayp = 30
                        strMonth = "0" & strMonthp
                    Case 6
                        strDayp = 29
                        strMonth = "0" & strMonthp
                    Case 7
                        strDayp = 30
                        strMonth = "0" & strMonthp
                    Case 8
                        strDayp = 30
                        strMonth = "0" & strMonthp
                    Case 9
                        strDayp = 29
                        strMonth = "0" & strMonthp
                    Case 10
                        strDayp = 30
                        strMonth = "0" & strMonthp
                    Case 11
                        strDayp = 29
                        strMonth = "0" & strMonthp
                    Case 12
                        strDayp = 30
                        strMonth = "0" & strMonthp
                End Select
            End If
        End If


        起.Text = strYear & strMonth & strDayp
        迄.Text = str迄

        ' A second pass recomputes the same fields under strs names. Here the day that is padded
        ' and tested is Now.Day - 1, so the values describe yesterday.
        strsYear = Now.Year
        strsMonth = Now.Month
        ' The previous month as text, used by the tables below; "0" in January, which no Case
        ' matches.
        strsMonthp = Now.Month - 1
        strsDay = Now.Day
        strsDayp = Now.Day
        ' Yesterday's day number. On the 1st this is 0, the case the rollback below handles. It is
        ' never negative, because Now.Day is at least 1.
        strsDaysp = Now.Day - 1
        strs迄 = Now.Year & "1231"

        ' Two-digit month padding, identical to the first pass.
        Select Case Len(strsMonth)
            Case 1
                strsMonth = "0" & strsMonth
            Case 2
                strsMonth = strsMonth
        End Select

        ' Pads yesterday's day: 0 becomes "00", the value tested by the If below, and 9 becomes
        ' "09".
        Select Case Len(strsDaysp)
            Case 1
                strsDaysp = "0" & strsDaysp
            Case 2
                strsDaysp = strsDaysp
        End Select

        ' Taken only on the 1st of a month. Example: on March 1, strsDaysp is "00" and strsMonthp
        ' is "2", so the zero-prefixed table sets strsDaysp to 28 and strsMonth to "02". On
        ' January 1, strsMonthp is "0" and no Case matches, so the result stays day "00" in month
        ' "01" and the year is not moved back.
        If strsDaysp = "00" Then
            ' On November 1 or December 1 the previous month is 10 or 11 and is used without
            ' padding. For example, December 1 gives strsDaysp 30 and strsMonth "11".
            If strsMonthp >= 10 Then

                ' Same month-length table as the first pass, writing into the strs variables. The
                ' month becomes the previous month's number, and February is fixed at 28.
                Select Case strsMonthp
                    Case 1
                        strsDaysp = 31
                        strsMonth = strsMonthp
                    Case 2
                        strsDaysp = 28
                        strsMonth = strsMonthp
                    Case 3
                        strsDaysp = 31
                        strsMonth = strsMonthp
                    Case 4
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 5
                        strsDaysp = 31
                        strsMonth = strsMonthp
                    Case 6
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 7
                        strsDaysp = 31
                        strsMonth = strsMonthp
                    Case 8
                        strsDaysp = 31
                        strsMonth = strsMonthp
                    Case 9
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 10
                        strsDaysp = 31
                        strsMonth = strsMonthp
                    Case 11
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 12
                        strsDaysp = 31
                        strsMonth = strsMonthp
                End Select
            Else
                ' Months 1 to 9 land here and get the "0" prefix. For example, on August 1 the
                ' previous month is 7, giving strsDaysp 31 and strsMonth "07".
                Select Case strsMonthp
                    Case 1
                        strsDaysp = 31
                        strsMonth = "0" & strsMonthp
                    Case 2
                        strsDaysp = 28
                        strsMonth = "0" & strsMonthp
                    Case 3
                        strsDaysp = 31
                        strsMonth = "0" & strsMonthp
                    Case 4
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 5
                        strsDaysp = 31
                        strsMonth = "0" & strsMonthp
                    Case 6
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 7
                        strsDaysp = 31
                        strsMonth = "0" & strsMonthp
                    Case 8
                        strsDaysp = 31
                        strsMonth = "0" & strsMonthp
                    Case 9
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 10
                        strsDaysp = 31
                        strsMonth = "0" & strsMonthp
                    Case 11
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 12
                        strsDaysp = 31
                        strsMonth = "0" & strsMonthp
                End Select
            End If
        ElseIf strsDaysp = "-1" Then
            ' "-1" cannot come out of the padding above, because Now.Day - 1 is at least 0 and
            ' only one-character values are changed. This branch mirrors the first pass's
            ' minus-one tables.
            If strsMonthp >= 10 Then

                ' Minus-one lengths for previous months 10 to 12, with the month copied without
                ' padding; previous month 10 gives day 30 and month "10".
                Select Case strsMonthp
                    Case 1
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 2
                        strsDaysp = 27
                        strsMonth = strsMonthp
                    Case 3
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 4
                        strsDaysp = 29
                        strsMonth = strsMonthp
                    Case 5
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 6
                        strsDaysp = 29
                        strsMonth = strsMonthp
                    Case 7
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 8
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 9
                        strsDaysp = 29
                        strsMonth = strsMonthp
                    Case 10
                        strsDaysp = 30
                        strsMonth = strsMonthp
                    Case 11
                        strsDaysp = 29
                        strsMonth = strsMonthp
                    Case 12
                        strsDaysp = 30
                        strsMonth = strsMonthp
                End Select
            Else
                ' Zero-prefixed minus-one table. Previous month 2 gives day 27 and month "02", and
                ' months 10 to 12 would get a third digit if they reached this branch, but the
                ' test above sends them to the other table.
                Select Case strsMonthp
                    Case 1
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 2
                        strsDaysp = 27
                        strsMonth = "0" & strsMonthp
                    Case 3
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 4
                        strsDaysp = 29
                        strsMonth = "0" & strsMonthp
                    Case 5
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 6
                        strsDaysp = 29
                        strsMonth = "0" & strsMonthp
                    Case 7
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 8
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 9
                        strsDaysp = 29
                        strsMonth = "0" & strsMonthp
                    Case 10
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                    Case 11
                        strsDaysp = 29
                        strsMonth = "0" & strsMonthp
                    Case 12
                        strsDaysp = 30
                        strsMonth = "0" & strsMonthp
                End Select
            End If
        End If
    End Sub
End Class
