''' <summary>
''' Two separate record classes, View_櫃買市場1 and View_集中市場1, each hold one row of the same thirteen
''' values: an Integer, two Strings, nine Nullable(Of Double) and one Nullable(Of Date). Every
''' member is a private backing field paired with a public read/write property whose Get returns the
''' field and whose Set stores the given value unchanged, with no validation, conversion or change
''' notification. The classes have no behaviour of their own, so any meaning, range or consistency
''' among the values comes from whatever code fills and reads them. Neither class inherits from or
''' references the other.
''' </summary>
Public Class View_櫃買市場1
		''' <summary>
		''' Unlike the other value fields this one is a plain Integer, so an object that was never
		''' assigned it reads 0 rather than Nothing, and 0 cannot be told apart from a real value.
		''' </summary>
		Private _自動編號 As Integer
		''' <summary>
		''' String fields start as Nothing; a row that leaves 股票名稱 or 股票代號 unset hands Nothing to
		''' callers, not an empty string.
		''' </summary>
		Private _股票名稱 As String
		Private _股票代號 As String
		''' <summary>
		''' Each Nullable(Of Double) keeps "no value" (Nothing) separate from 0, so a missing figure
		''' does not read as a zero.
		''' </summary>
		Private _一日交叉成功 As Nullable(Of Double)
		Private _五日交叉成功 As Nullable(Of Double)
		Private _十日交叉成功 As Nullable(Of Double)
		Private _二十日交叉成功 As Nullable(Of Double)
		Private _三十五日交叉成功 As Nullable(Of Double)
		Private _六十日交叉成功 As Nullable(Of Double)
		Private _一百二十日交叉成功 As Nullable(Of Double)
		Private _二百日交叉成功 As Nullable(Of Double)
		''' <summary>
		''' 均價黃金交叉次數 is stored as a Double like the 交叉成功 fields, so a whole-number count comes back
		''' as a Double and needs conversion before Integer use.
		''' </summary>
		Private _均價黃金交叉次數 As Nullable(Of Double)
		''' <summary>
		''' Nullable(Of Date) lets a row carry no 日期; unset it stays Nothing, not Date.MinValue.
		''' </summary>
		Private _日期 As Nullable(Of Date)


    ''' <summary>
    ''' The setter stores whatever it is given, so duplicate or negative numbers are accepted here.
    ''' </summary>
    Public Property 自動編號 As Integer
        Get
            Return _自動編號
        End Get
        Set(value As Integer)
            _自動編號 = value
        End Set
    End Property
    Public Property 股票名稱 As String
        Get
            Return _股票名稱
        End Get
        Set(value As String)
            _股票名稱 = value
        End Set
    End Property
    Public Property 股票代號 As String
        Get
            Return _股票代號
        End Get
        Set(value As String)
            _股票代號 = value
        End Set
    End Property
    ''' <summary>
    ''' Reading .Value on this or any other Nullable property while it holds Nothing throws
    ''' InvalidOperationException, so check HasValue or use GetValueOrDefault first.
    ''' </summary>
    Public Property 一日交叉成功 As Nullable(Of Double)
        Get
            Return _一日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _一日交叉成功 = value
        End Set
    End Property
    Public Property 五日交叉成功 As Nullable(Of Double)
        Get
            Return _五日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _五日交叉成功 = value
        End Set
    End Property
    Public Property 十日交叉成功 As Nullable(Of Double)
        Get
            Return _十日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _十日交叉成功 = value
        End Set
    End Property
    Public Property 二十日交叉成功 As Nullable(Of Double)
        Get
            Return _二十日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _二十日交叉成功 = value
        End Set
    End Property
    Public Property 三十五日交叉成功 As Nullable(Of Double)
        Get
            Return _三十五日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _三十五日交叉成功 = value
        End Set
    End Property
    Public Property 六十日交叉成功 As Nullable(Of Double)
        Get
            Return _六十日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _六十日交叉成功 = value
        End Set
    End Property
    Public Property 一百二十日交叉成功 As Nullable(Of Double)
        Get
            Return _一百二十日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _一百二十日交叉成功 = value
        End Set
    End Property
    Public Property 二百日交叉成功 As Nullable(Of Double)
        Get
            Return _二百日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _二百日交叉成功 = value
        End Set
    End Property
    Public Property 均價黃金交叉次數 As Nullable(Of Double)
        Get
            Return _均價黃金交叉次數
        End Get
        Set(value As Nullable(Of Double))
            _均價黃金交叉次數 = value
        End Set
    End Property
    ''' <summary>
    ''' Because the setter copies the Date as is, any time-of-day part given is kept, and date-only
    ''' comparisons must strip it.
    ''' </summary>
    Public Property 日期 As Nullable(Of Date)
        Get
            Return _日期
        End Get
        Set(value As Nullable(Of Date))
            _日期 = value
        End Set
    End Property
End Class
''' <summary>
''' View_集中市場1 repeats View_櫃買市場1 member for member, but the two share no base class or interface,
''' so one type cannot be passed where the other is expected, and a field added to one must be added
''' to the other by hand.
''' </summary>
Public Class View_集中市場1
		''' <summary>
		''' Same default-0 rule as the Integer field of View_櫃買市場1 applies here.
		''' </summary>
		Private _自動編號 As Integer
		Private _股票名稱 As String
		Private _股票代號 As String
		Private _一日交叉成功 As Nullable(Of Double)
		Private _五日交叉成功 As Nullable(Of Double)
		Private _十日交叉成功 As Nullable(Of Double)
		Private _二十日交叉成功 As Nullable(Of Double)
		Private _三十五日交叉成功 As Nullable(Of Double)
		Private _六十日交叉成功 As Nullable(Of Double)
		Private _一百二十日交叉成功 As Nullable(Of Double)
		Private _二百日交叉成功 As Nullable(Of Double)
		Private _均價黃金交叉次數 As Nullable(Of Double)
		Private _日期 As Nullable(Of Date)


    Public Property 自動編號 As Integer
        Get
            Return _自動編號
        End Get
        Set(value As Integer)
            _自動編號 = value
        End Set
    End Property
    Public Property 股票名稱 As String
        Get
            Return _股票名稱
        End Get
        Set(value As String)
            _股票名稱 = value
        End Set
    End Property
    Public Property 股票代號 As String
        Get
            Return _股票代號
        End Get
        Set(value As String)
            _股票代號 = value
        End Set
    End Property
    Public Property 一日交叉成功 As Nullable(Of Double)
        Get
            Return _一日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _一日交叉成功 = value
        End Set
    End Property
    Public Property 五日交叉成功 As Nullable(Of Double)
        Get
            Return _五日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _五日交叉成功 = value
        End Set
    End Property
    Public Property 十日交叉成功 As Nullable(Of Double)
        Get
            Return _十日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _十日交叉成功 = value
        End Set
    End Property
    Public Property 二十日交叉成功 As Nullable(Of Double)
        Get
            Return _二十日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _二十日交叉成功 = value
        End Set
    End Property
    Public Property 三十五日交叉成功 As Nullable(Of Double)
        Get
            Return _三十五日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _三十五日交叉成功 = value
        End Set
    End Property
    Public Property 六十日交叉成功 As Nullable(Of Double)
        Get
            Return _六十日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _六十日交叉成功 = value
        End Set
    End Property
    Public Property 一百二十日交叉成功 As Nullable(Of Double)
        Get
            Return _一百二十日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _一百二十日交叉成功 = value
        End Set
    End Property
    Public Property 二百日交叉成功 As Nullable(Of Double)
        Get
            Return _二百日交叉成功
        End Get
        Set(value As Nullable(Of Double))
            _二百日交叉成功 = value
        End Set
    End Property
    Public Property 均價黃金交叉次數 As Nullable(Of Double)
        Get
            Return _均價黃金交叉次數
        End Get
        Set(value As Nullable(Of Double))
            _均價黃金交叉次數 = value
        End Set
    End Property
    ''' <summary>
    ''' As in the first class, 日期 stays Nothing until set, so sorting or filtering rows by it must
    ''' handle rows without a date.
    ''' </summary>
    Public Property 日期 As Nullable(Of Date)
        Get
            Return _日期
        End Get
        Set(value As Nullable(Of Date))
            _日期 = value
        End Set
    End Property
End Class
