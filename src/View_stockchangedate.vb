''' <summary>
''' Same shape as View_selectdatemaster: only the non-nullable integer 自動編號.
''' </summary>
Public Class View_stockchangedate
    Public Property 自動編號 As Integer
End Class
