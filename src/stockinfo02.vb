''' <summary>
''' Plain record type with the same seventeen auto-implemented properties as stockinfo01 and no
''' methods; each instance keeps its own values and nothing is computed or checked on assignment.
''' </summary>
Public Class stockinfo02
    Public Property 識別碼() As Integer
    Public Property 名稱() As String
    Public Property 代號() As String
    Public Property 統計起日() As Nullable(Of Double)
    Public Property 統計止日() As Nullable(Of Double)
    Public Property 漲幅() As Nullable(Of Double)
    Public Property 外資() As Nullable(Of Double)
    Public Property 投信() As Nullable(Of Double)
    Public Property 自營商() As Nullable(Of Double)
    ''' <summary>
    ''' 三大法人合計 is an ordinary stored property, not derived from 外資, 投信 and 自營商, so it equals their
    ''' sum only if the caller sets it that way.
    ''' </summary>
    Public Property 三大法人合計() As Nullable(Of Double)
    Public Property 融資() As Nullable(Of Double)
    Public Property 融券() As Nullable(Of Double)
    Public Property 產業分類() As String
    Public Property 交易所分類() As String
    Public Property 股本億() As String
    Public Property 備用一() As String
    Public Property 備用二() As String

End Class
