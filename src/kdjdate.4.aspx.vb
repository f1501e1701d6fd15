' Handles a button click on a web page by building two yyyyMMdd-style strings and writing them
' into two text controls. The start is the day before today, and the end is the last day of the
' current year. The year, month and day are read from the clock, kept as strings and zero-padded.
' When today is the first of a month, the start is replaced by the previous month's last day, and
' in January by the previous year's last day.
Imports System.Data.SqlClient
Partial Public Class kdjdate
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Although named after 計算14, this runs on the 計算16 button's Click event through its Handles
    ''' clause. Every date part is held as a String, so the comparisons below depend on implicit
    ''' conversion between strings and numbers.
    ''' </summary>
    Protected Sub 計算14_Click(sender As Object, e As EventArgs) Handles 計算16.Click
        ' year1, month1 and day2 are later joined into the start text. For example, on the 5th of
        ' month 3 the start is the year followed by "0304".
        Dim year1 As String = Now.Year
        Dim month1 As String = Now.Month
        ' This is the previous month as a string. It is "0" in January, which the rollover logic
        ' below turns into December of the prior year.
        Dim month2 As String = Now.Month - 1
        Dim day1 As String = Now.Day
        ' This is yesterday's day of the month. On the first of a month it is 0, which the padding
        ' turns into "00" and which selects the rollover branch.
        Dim day2 As String = Now.Day - 1
        Dim day22 As String = Now.Day - 2

        ' The end of the range is always the current year followed by 1231, the last day of that
        ' year.
        Dim year01 As String = Now.Year & "1231"


        ' Len gives 1 or 2 for a month number, so a one-digit month gets a leading zero: 3 becomes
        ' "03".
        Select Case Len(month1)
            Case "1"
                month1 = "0" & month1
            Case "2"
                month1 = month1
        End Select
        ' Yesterday's day gets the same padding: 4 becomes "04", and 0 becomes "00".
        Select Case Len(day2)
            Case "1"
                day2 = "0" & day2
            Case "2"
                day2 = day2
        End Select

        ' Today is the first of a month, so yesterday is the last day of the previous month.
        ' month1 is replaced by that month's number and day2 by that month's length.
        If day2 = "00" Then
            ' month2 is compared with 10 as a number. Because month2 is at most 11 here, only
            ' cases "10" and "11" can match. Those values already have two digits, so no zero is
            ' added.
            If month2 >= 10 Then
                Select Case month2
                    Case "1"
                        day2 = "31"
                        month1 = month2
                    Case "2"
                        day2 = "28"
                        month1 = month2
                    Case "3"
                        day2 = "31"
                        month1 = month2
                    Case "4"
                        day2 = "30"
                        month1 = month2
                    Case "5"
                        day2 = "31"
                        month1 = month2
                    Case "6"
                        day2 = "30"
                        month1 = month2
                    Case "7"
                        day2 = "31"
                        month1 = month2
                    Case "8"
                        day2 = "31"
                        month1 = month2
                    Case "9"
                        day2 = "30"
                        month1 = month2
                    Case "10"
                        day2 = "31"
                        month1 = month2
                    Case "11"
                        day2 = "30"
                        month1 = month2
                    Case "12"
                        day2 = "31"
                        month1 = month2
                End Select
            Else
                ' Single-digit previous months get a leading zero. Case "0" means today is the
                ' first of January, so the start becomes the 31st of December with year1 moved
                ' back one year.
                Select Case month2
                    Case "0"
                        day2 = "31"
                        month1 = "12"
                        year1 = Now.Year - 1
                    Case "1"
                        day2 = "31"
                        month1 = "0" & month2
                    Case "2"
                        ' February's length comes from DaysInMonth, so a leap year gives 29. For
                        ' example, on the first of month 3 the start becomes the year followed by
                        ' "02" and then "28" or "29".
                        day2 = Date.DaysInMonth(Now.Year, 2)
                        month1 = "0" & month2
                    Case "3"
                        day2 = "31"
                        month1 = "0" & month2
                    Case "4"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "5"
                        day2 = "31"
                        month1 = "0" & month2
                    Case "6"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "7"
                        day2 = "31"
                        month1 = "0" & month2
                    Case "8"
                        day2 = "31"
                        month1 = "0" & month2
                    Case "9"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "10"
                        day2 = "31"
                        month1 = "0" & month2
                    Case "11"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "12"
                        day2 = "31"
                        month1 = "0" & month2
                End Select

            End If


        ElseIf day2 = "-1" Then
            ' This branch is entered only when day2 equals "-1". Each case sets day2 to one less
            ' than that month's length and pads single-digit months as in the branch above.
            If month2 >= 10 Then
                Select Case month2
                    Case "1"
                        day2 = "30"
                        month1 = month2
                    Case "2"
                        day2 = "27"
                        month1 = month2
                    Case "3"
                        day2 = "30"
                        month1 = month2
                    Case "4"
                        day2 = "29"
                        month1 = month2
                    Case "5"
                        day2 = "30"
                        month1 = month2
                    Case "6"
                        day2 = "29"
                        month1 = month2
                    Case "7"
                        day2 = "30"
                        month1 = month2
                    Case "8"
                        day2 = "30"
                        month1 = month2
                    Case "9"
                        day2 = "29"
                        month1 = month2
                    Case "10"
                        day2 = "30"
                        month1 = month2
                    Case "11"
                        day2 = "29"
                        month1 = month2
                    Case "12"
                        day2 = "30"
                        month1 = month2
                End Select
            Else
                Select Case month2
                    Case "1"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "2"
                        day2 = "27"
                        month1 = "0" & month2
                    Case "3"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "4"
                        day2 = "29"
                        month1 = "0" & month2
                    Case "5"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "6"
                        day2 = "29"
                        month1 = "0" & month2
                    Case "7"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "8"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "9"
                        day2 = "29"
                        month1 = "0" & month2
                    Case "10"
                        day2 = "30"
                        month1 = "0" & month2
                    Case "11"
                        day2 = "29"
                        month1 = "0" & month2
                    Case "12"
                        day2 = "30"
                        month1 = "0" & month2
                End Select
            End If

        End If
        起.Text = year1 & month1 & day2
        迄.Text = year01

    End Sub
End Class
