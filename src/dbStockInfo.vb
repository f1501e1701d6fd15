''' <summary>
''' Five classes, stockinfo11 through stockinfo15, declare the same seventeen auto-implemented
''' properties in the same order and contain no logic, so each instance only holds values that other
''' code sets and reads. They share no base class or interface, so an instance of one cannot be
''' assigned to a variable of another; data has to be copied property by property.
''' </summary>
Public Class stockinfo11
    ''' <summary>
    ''' 識別碼 is a non-nullable Integer, so a new instance starts at 0 rather than Nothing.
    ''' </summary>
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    ''' <summary>
    ''' 統計起日 and 統計止日 are Nullable Double, not Date, so how a date maps to a number is decided by
    ''' the code that fills them, and Nothing means no value was set.
    ''' </summary>
    Public Property 統計起日 As Nullable(Of Double)
    Public Property 統計止日 As Nullable(Of Double)
    ''' <summary>
    ''' The Nullable Double properties start as Nothing, and reading .Value while HasValue is False
    ''' throws InvalidOperationException, so callers should check HasValue or use GetValueOrDefault.
    ''' </summary>
    Public Property 漲幅 As Nullable(Of Double)
    Public Property 外資 As Nullable(Of Double)
    Public Property 投信 As Nullable(Of Double)
    Public Property 自營商 As Nullable(Of Double)
    Public Property 三大法人合計 As Nullable(Of Double)
    Public Property 融資 As Nullable(Of Double)
    Public Property 融券 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    ''' <summary>
    ''' 股本億 is a String, so nothing here checks that it holds a number, and it starts as Nothing.
    ''' </summary>
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String
End Class
Public Class stockinfo12
    ''' <summary>
    ''' This class has the same members and defaults as stockinfo11, but it is a separate type, so
    ''' editing one class does not change the others.
    ''' </summary>
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 統計起日 As Nullable(Of Double)
    Public Property 統計止日 As Nullable(Of Double)
    Public Property 漲幅 As Nullable(Of Double)
    Public Property 外資 As Nullable(Of Double)
    Public Property 投信 As Nullable(Of Double)
    Public Property 自營商 As Nullable(Of Double)
    Public Property 三大法人合計 As Nullable(Of Double)
    Public Property 融資 As Nullable(Of Double)
    Public Property 融券 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String
End Class
Public Class stockinfo13
    ''' <summary>
    ''' This class has the same members as stockinfo11 and follows the same null and default rules.
    ''' </summary>
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 統計起日 As Nullable(Of Double)
    Public Property 統計止日 As Nullable(Of Double)
    Public Property 漲幅 As Nullable(Of Double)
    Public Property 外資 As Nullable(Of Double)
    Public Property 投信 As Nullable(Of Double)
    Public Property 自營商 As Nullable(Of Double)
    Public Property 三大法人合計 As Nullable(Of Double)
    Public Property 融資 As Nullable(Of Double)
    Public Property 融券 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String
End Class
Public Class stockinfo14
    ''' <summary>
    ''' This class has the same members as stockinfo11 and follows the same null and default rules.
    ''' </summary>
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 統計起日 As Nullable(Of Double)
    Public Property 統計止日 As Nullable(Of Double)
    Public Property 漲幅 As Nullable(Of Double)
    Public Property 外資 As Nullable(Of Double)
    Public Property 投信 As Nullable(Of Double)
    Public Property 自營商 As Nullable(Of Double)
    Public Property 三大法人合計 As Nullable(Of Double)
    Public Property 融資 As Nullable(Of Double)
    Public Property 融券 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String
End Class
Public Class stockinfo15
    ''' <summary>
    ''' This class has the same members as stockinfo11; a property added here exists only in this
    ''' class.
    ''' </summary>
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 統計起日 As Nullable(Of Double)
    Public Property 統計止日 As Nullable(Of Double)
    Public Property 漲幅 As Nullable(Of Double)
    Public Property 外資 As Nullable(Of Double)
    Public Property 投信 As Nullable(Of Double)
    Public Property 自營商 As Nullable(Of Double)
    Public Property 三大法人合計 As Nullable(Of Double)
    Public Property 融資 As Nullable(Of Double)
    Public Property 融券 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As String
    Public Property 備用一 As String
    Public Property 備用二 As String
End Class
