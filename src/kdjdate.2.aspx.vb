' Fills a start and end date into the 起 and 迄 text boxes as eight-digit year-month-day strings
' when the 計算14 button is clicked. The start is two days before today, and the end is 31 December
' of the current year. Today's parts come from Now and are kept as text, and month and day are
' zero-padded to two digits. When going back two days lands in the previous month, hard-coded
' month-length tables supply that month and day, and the year drops by one when that month is
' December.
Partial Public Class kdjdate
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Reads nothing from the page but the clock. Every value comes from Now, and the only outputs
    ''' are the two text boxes set at the end.
    ''' </summary>
    Protected Sub 計算16_Click(sender As Object, e As EventArgs) Handles 計算14.Click
        '--------------------------------------------------------------------------------
        Dim datey1, datem1, datem1_1, datem1_2, dated1, datem1_3, datey2, datem2, datem2_1, datem2_2, dated2, datem2_3 As String
        '--------------------------------------------------------------------------------
        datey1 = Now.Year
        datem1 = Now.Month
        ' Holds the previous month as text, with January wrapping to "12". It is used only when
        ' the start date crosses back into the previous month.
        datem1_1 = If(Now.Month = 1, 12, Now.Month - 1)
        dated1 = Now.Day
        ' Two days before today as text. Day 1 gives "-1" and day 2 gives "0"; the selects below
        ' treat these two as month crossings.
        datem1_2 = Now.Day - 2
        datem1_3 = Now.Day - 3
        '--------------------------------------------------------------------------------
        datey2 = Now.Year & "1231" '生訂每年 12月31 的檢查點 注意末年12日31號加減日期 文字轉字號
        '--------------------------------------------------------------------------------
        Select Case Len(datem1)
            ' A one-digit month such as "3" becomes "03", so the start string always has two month
            ' digits.
            Case 1
                datem1 = "0" & datem1 '月
            Case 2
                datem1 = datem1
        End Select
        '--------------------------------------------------------------------------------
        Select Case Len(datem1_2)
            ' Only single-character values are padded. This turns day 2's "0" into "00" and, for
            ' example, "7" into "07", while "-1" has length 2 and is left as it is.
            Case 1
                datem1_2 = "0" & datem1_2 '轉字號
            Case 2
                datem1_2 = datem1_2
        End Select
        '--------------------------------------------------------------------------------
        Select Case datem1_2
            ' "00" means today is the 2nd, so the day becomes the previous month's last day from a
            ' table where February takes its length in the current year.
            Case "00"
                ' datem1_1 is text, but comparing it with the numeric cases makes the language
                ' convert it to a number. "9" therefore compares as 9, not as a string.
                Select Case datem1_1
                    ' Previous months 10 to 12 are already two digits, so this branch copies
                    ' datem1_1 into the month without a leading zero.
                    Case >= 10
                        Select Case datem1_1
                            Case 1
                                datem1_2 = 31
                                datem1 = datem1_1
                            Case 2
                                datem1_2 = 28
                                datem1 = datem1_1
                            Case 3
                                datem1_2 = 31
                                datem1 = datem1_1
                            Case 4
                                datem1_2 = 30
                                datem1 = datem1_1
                            Case 5
                                datem1_2 = 31
                                datem1 = datem1_1
                            Case 6
                                datem1_2 = 30
                                datem1 = datem1_1
                            Case 7
                                datem1_2 = 31
                                datem1 = datem1_1
                            Case 8
                                datem1_2 = 31
                                datem1 = datem1_1
                            Case 9
                                datem1_2 = 30
                                datem1 = datem1_1
                            Case 10
                                datem1_2 = 31
                                datem1 = datem1_1
                            Case 11
                                datem1_2 = 30
                                datem1 = datem1_1
                            ' A previous month of 12 means today is 2 January. The start becomes
                            ' 31 December of last year, so datey1 drops one year; for example,
                            ' today 2025-01-02 gives "20241231".
                            Case 12
                                datem1_2 = 31
                                datem1 = datem1_1
                                datey1 = Now.Year - 1
                        End Select
                    ' Previous months 1 to 9 get a leading "0" so the month stays two digits.
                    Case Else
                        Select Case datem1_1
                            Case 1
                                datem1_2 = 31
                                datem1 = "0" & datem1_1
                            Case 2
                                ' February's length comes from the current year's calendar. For
                                ' example, today 2024-03-02 gives DaysInMonth(2024, 2) = 29, and
                                ' the start is "20240229".
                                datem1_2 = Date.DaysInMonth(Now.Year, 2)
                                datem1 = "0" & datem1_1
                            Case 3
                                datem1_2 = 31
                                datem1 = "0" & datem1_1
                            Case 4
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 5
                                datem1_2 = 31
                                datem1 = "0" & datem1_1
                            Case 6
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 7
                                datem1_2 = 31
                                datem1 = "0" & datem1_1
                            Case 8
                                datem1_2 = 31
                                datem1 = "0" & datem1_1
                            Case 9
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 10
                                datem1_2 = 31
                                datem1 = "0" & datem1_1
                            Case 11
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 12
                                datem1_2 = 31
                                datem1 = "0" & datem1_1
                        End Select
                End Select
                '-----------------------------------------------------------------------------
            Case "-1"
                ' "-1" means today is the 1st, so the day becomes one less than the previous
                ' month's length from this table. For example, previous month 4 gives 29 and
                ' previous month 2 gives 27, or 28 in a leap year.
                Select Case datem1_1
                    ' Same split as the "00" case: months 10 to 12 are unpadded, and December also
                    ' moves the year back.
                    Case >= 10
                        Select Case datem1_1
                            Case 1
                                datem1_2 = 30
                                datem1 = datem1_1
                            Case 2
                                datem1_2 = 27
                                datem1 = datem1_1
                            Case 3
                                datem1_2 = 30
                                datem1 = datem1_1
                            Case 4
                                datem1_2 = 29
                                datem1 = datem1_1
                            Case 5
                                datem1_2 = 30
                                datem1 = datem1_1
                            Case 6
                                datem1_2 = 29
                                datem1 = datem1_1
                            Case 7
                                datem1_2 = 30
                                datem1 = datem1_1
                            Case 8
                                datem1_2 = 30
                                datem1 = datem1_1
                            Case 9
                                datem1_2 = 29
                                datem1 = datem1_1
                            Case 10
                                datem1_2 = 30
                                datem1 = datem1_1
                            Case 11
                                datem1_2 = 29
                                datem1 = datem1_1
                            ' Today 1 January lands on 30 December of the previous year. For
                            ' example, 2025-01-01 gives "20241230".
                            Case 12
                                datem1_2 = 30
                                datem1 = datem1_1
                                ' The year is changed only here and on the matching line of the
                                ' "00" table. No other path alters datey1.
                                datey1 = Now.Year - 1
                        End Select
                    ' Previous months 1 to 9 are zero-padded, as in the "00" table.
                    Case Else
                        Select Case datem1_1
                            Case 1
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 2
                                ' One less than February's length in the current year. For
                                ' example, today 2024-03-01 gives 29 - 1 = 28, so the start is
                                ' "20240228".
                                datem1_2 = Date.DaysInMonth(Now.Year, 2) - 1
                                datem1 = "0" & datem1_1
                            Case 3
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 4
                                datem1_2 = 29
                                datem1 = "0" & datem1_1
                            Case 5
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 6
                                datem1_2 = 29
                                datem1 = "0" & datem1_1
                            Case 7
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 8
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 9
                                datem1_2 = 29
                                datem1 = "0" & datem1_1
                            Case 10
                                datem1_2 = 30
                                datem1 = "0" & datem1_1
                            Case 11
                                datem1_2 = 29
                                datem1 = "0" & datem1_1
                            Case 12
                                datem1_2 = 30
                                ' After this select, datem1_2 holds a two-digit day. The start
                                ' text is datey1, then datem1, then datem1_2; for example, today
                                ' 2025-03-15 gives "20250313", and the end is always datey2, such
                                ' as "20251231".
                                datem1 = "0" & datem1_1
                        End Select
                End Select
                '-----------------------------------------------------------------------------
        End Select
        '--------------------------------------------------------------------------
        起.Text = datey1 & datem1 & datem1_2
        '--------------------------------------------------------------------------
        迄.Text = datey2
        '----------------------------------------------------------------------
    End Sub
End Class
