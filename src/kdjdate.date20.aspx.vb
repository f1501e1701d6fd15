' Writes two year-month-day strings into page controls: 起.Text gets today's date and 迄.Text gets
' the thirty-first of December of the current year. date20 reads each date part from Now into
' string variables and zero-pads the month and day to two characters. It then checks the day text
' against "00" and "-1", where tables keyed by the previous month set a month-end day and month,
' before joining year, month and day.
Imports System.Web.UI.WebControls
Partial Public Class kdjdate
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Takes no input and returns nothing; its only effect is setting the Text of 起 and 迄, so it
    ''' needs those controls on the page.
    ''' </summary>
    Public Sub date20()
        ' Each part is held as a String, so integer results from Now are implicitly converted to
        ' decimal text; for example, month 7 becomes "7" with no leading zero.
        Dim 年 As String
        Dim 月 As String
        ' 起月 holds the month before the current one as text and is read only by the branches below
        ' that pick a month-end day; in January it becomes "0".
        Dim 起月 As String
        Dim 起日 As String
        Dim 迄日 As String
        年 = Now.Year
        月 = Now.Month
        起月 = Now.Month - 1
        起日 = Now.Day
        起日 = Now.Day
        迄日 = Now.Day - 1
        ' The end value is fixed to the last day of the year (the current year followed by
        ' "1231"), whatever today's month and day are.
        Dim Day1 As String = Now.Year & "1231"
        ' A one-character month gets a leading zero so the joined string keeps a fixed width;
        ' two-character months fall through the empty Case 2 unchanged.
        Select Case Len(月)
            Case 1
                月 = "0" & 月
            Case 2
        End Select
        ' The day is padded the same way, so day 5 becomes "05" and day 15 stays "15"; March 5
        ' therefore yields the year & "03" & "05".
        Select Case Len(起日)
            Case 1
                起日 = "0" & 起日
            Case 2
        End Select
        ' When the day text is "00", it is replaced by the number of days in month 起月, with
        ' February fixed at 28, and 月 becomes 起月, so the result names the last day of that month.
        If 起日 = "00" Then
            ' 起月 is a String compared with the Integer 10, so the comparison is numeric after
            ' implicit conversion; below 10 the month is written with a leading "0", otherwise as
            ' is.
            If 起月 < 10 Then

                Select Case 起月
                    Case 1
                        起日 = 31
                        月 = "0" & 起月
                    Case 2
                        起日 = 28
                        月 = "0" & 起月
                    Case 3
                        起日 = 31
                        月 = "0" & 起月
                    Case 4
                        起日 = 30
                        月 = "0" & 起月
                    Case 5
                        起日 = 31
                        月 = "0" & 起月
                    Case 6
                        起日 = 30
                        月 = "0" & 起月
                    Case 7
                        起日 = 31
                        月 = "0" & 起月
                    Case 8
                        起日 = 31
                        月 = "0" & 起月
                    Case 9
                        起日 = 30
                        月 = "0" & 起月
                    Case 10
                        起日 = 31
                        月 = "0" & 起月
                    Case 11
                        起日 = 30
                        月 = "0" & 起月
                    Case 12
                        起日 = 31
                        月 = "0" & 起月
                End Select
            Else
                ' Same day table as above, but the month is used without padding.
                Select Case 起月
                    Case 1
                        起日 = 31
                        月 = 起月
                    Case 2
                        起日 = 28
                        月 = 起月
                    Case 3
                        起日 = 31
                        月 = 起月
                    Case 4
                        起日 = 30
                        月 = 起月
                    Case 5
                        起日 = 31
                        月 = 起月
                    Case 6
                        起日 = 30
                        月 = 起月
                    Case 7
                        起日 = 31
                        月 = 起月
                    Case 8
                        起日 = 31
                        月 = 起月
                    Case 9
                        起日 = 30
                        月 = 起月
                    Case 10
                        起日 = 31
                        月 = 起月
                    Case 11
                        起日 = 30
                        月 = 起月
                    Case 12
                        起日 = 31
                        月 = 起月
                End Select
            End If
        ElseIf 起日 = "-1" Then
            ' The "-1" case uses the same per-month layout, but each day is one less than the
            ' month's length, for example 30 for a 31-day month and 27 for February.
            If 起月 < 10 Then

                Select Case 起月
                    Case 1
                        起日 = 30
                        月 = "0" & 起月
                    Case 2
                        起日 = 27
                        月 = "0" & 起月
                    Case 3
                        起日 = 30
                        月 = "0" & 起月
                    Case 4
                        起日 = 29
                        月 = "0" & 起月
                    Case 5
                        起日 = 30
                        月 = "0" & 起月
                    Case 6
                        起日 = 29
                        月 = "0" & 起月
                    Case 7
                        起日 = 30
                        月 = "0" & 起月
                    Case 8
                        起日 = 30
                        月 = "0" & 起月
                    Case 9
                        起日 = 29
                        月 = "0" & 起月
                    Case 10
                        起日 = 30
                        月 = "0" & 起月
                    Case 11
                        起日 = 29
                        月 = "0" & 起月
                    Case 12
                        起日 = 30
                        月 = "0" & 起月
                End Select
            Else
                ' Unpadded-month counterpart of the table above; after either table, 起日 holds an
                ' Integer converted back to text, so 29 becomes "29".
                Select Case 起月
                    Case 1
                        起日 = 30
                        月 = 起月
                    Case 2
                        起日 = 27
                        月 = 起月
                    Case 3
                        起日 = 30
                        月 = 起月
                    Case 4
                        起日 = 29
                        月 = 起月
                    Case 5
                        起日 = 30
                        月 = 起月
                    Case 6
                        起日 = 29
                        月 = 起月
                    Case 7
                        起日 = 30
                        月 = 起月
                    Case 8
                        起日 = 30
                        月 = 起月
                    Case 9
                        起日 = 29
                        月 = 起月
                    Case 10
                        起日 = 30
                        月 = 起月
                    Case 11
                        起日 = 29
                        月 = 起月
                    Case 12
                        起日 = 30
                        月 = 起月
                End Select
            End If
        End If
        起.Text = 年 & 月 & 起日
        迄.Text = Day1

    End Sub

End Class
