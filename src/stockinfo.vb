''' <summary>
''' Five plain data classes, stockinfo06 through stockinfo10, each holding one record in
''' auto-implemented public properties, with no logic, validation or shared state. All five declare
''' the same seventeen properties with the same names, types and order. Because they are separate
''' types, moving a record from one class to another means copying each property.
''' </summary>
Public Class stockinfo06
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 統計起日 As Double?
    Public Property 統計止日 As Double?
    ''' <summary>
    ''' Double? lets a numeric column be Nothing, so an absent value stays distinct from 0; reading
    ''' .Value on Nothing throws InvalidOperationException, and arithmetic with Nothing yields
    ''' Nothing.
    ''' </summary>
    Public Property 漲幅 As Double?
    Public Property 外資 As Double?
    Public Property 投信 As Double?
    Public Property 自營商 As Double?
    Public Property 三大法人合計 As Double?
    Public Property 融資 As Double?
    Public Property 融券 As Double?
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    ''' <summary>
    ''' 股本億 is a String, unlike the Double? columns, so any sum or comparison on it first needs a
    ''' parse that can fail on non-numeric text.
    ''' </summary>
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String

End Class

''' <summary>
''' Declared the same as stockinfo06; a column change in one class must be repeated in all five to
''' keep them matching.
''' </summary>
Public Class stockinfo07
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 統計起日 As Double?
    Public Property 統計止日 As Double?
    Public Property 漲幅 As Double?
    Public Property 外資 As Double?
    Public Property 投信 As Double?
    Public Property 自營商 As Double?
    Public Property 三大法人合計 As Double?
    Public Property 融資 As Double?
    Public Property 融券 As Double?
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String

End Class
Public Class stockinfo08
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 統計起日 As Double?
    Public Property 統計止日 As Double?
    Public Property 漲幅 As Double?
    Public Property 外資 As Double?
    Public Property 投信 As Double?
    Public Property 自營商 As Double?
    Public Property 三大法人合計 As Double?
    Public Property 融資 As Double?
    Public Property 融券 As Double?
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String

End Class
Public Class stockinfo09
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 統計起日 As Double?
    Public Property 統計止日 As Double?
    Public Property 漲幅 As Double?
    Public Property 外資 As Double?
    Public Property 投信 As Double?
    Public Property 自營商 As Double?
    Public Property 三大法人合計 As Double?
    Public Property 融資 As Double?
    Public Property 融券 As Double?
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String

End Class
''' <summary>
''' A new instance starts with 識別碼 at 0 and every other property at Nothing.
''' </summary>
Public Class stockinfo10
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 統計起日 As Double?
    Public Property 統計止日 As Double?
    Public Property 漲幅 As Double?
    Public Property 外資 As Double?
    Public Property 投信 As Double?
    Public Property 自營商 As Double?
    Public Property 三大法人合計 As Double?
    Public Property 融資 As Double?
    Public Property 融券 As Double?
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String

End Class
