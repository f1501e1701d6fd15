''' <summary>
''' Entity row with an integer id and three string columns.
''' </summary>
Public Class cdata
    Public Property id As Integer
    Public Property 姓名 As String
    Public Property 電話 As String
    Public Property 備註一 As String
End Class
