''' <summary>
''' Plain five-property record, same shape as View_外資排名一天含ky; mail1 and 時間戳記 may be Nothing.
''' </summary>
Public Class View_外資排名一天不含ky
    Public Property 識別碼() As Integer
    Public Property name1() As String
    Public Property mail1() As Nullable(Of Double)
    Public Property word1() As String
    Public Property 時間戳記() As Nullable(Of Integer)
End Class
