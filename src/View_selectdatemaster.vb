''' <summary>
''' Holds a single non-nullable integer, 自動編號, which is zero until set.
''' </summary>
Public Class View_selectdatemaster
    Public Property 自動編號 As Integer
End Class
