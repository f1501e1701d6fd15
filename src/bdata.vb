''' <summary>
''' Entity row with an integer id and three string columns.
''' </summary>
Public Class bdata
    Public Property id As Integer
    Public Property 姓名 As String
    Public Property 興趣 As String
    Public Property 備註二 As String
End Class
