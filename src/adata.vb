''' <summary>
''' Entity row with an integer id and three string columns.
''' </summary>
Public Class adata
    Public Property id As Integer
    Public Property 姓名 As String
    Public Property 地址 As String
    Public Property 備註一 As String
End Class
