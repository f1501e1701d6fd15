' Groups thirty-seven sets of stock income, price-flow and ranking data behind one Entity
' Framework context that opens the stockchangedateEntities1 connection string. Each property name
' matches its entity type, so code selects a table or view simply by picking the property, and the
' base constructor assigns every set before first use. All sets share one connection and change
' tracker, so rows from different sets read through the same instance can be combined in one
' query. The model comes from external metadata, not code, which is why model building from
' classes is refused.
Option Strict Off
Option Explicit On

Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Public Class stockchangedateEntities1
    Inherits DbContext

    Public Sub New()
        ' The "name=" prefix forces a lookup in the application configuration and fails at once
        ' when the entry is absent.
        MyBase.New("name=stockchangedateEntities1")
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' Throwing here makes a connection string without model metadata fail loudly instead of
        ' letting Entity Framework infer a schema from these classes.
        Throw New UnintentionalCodeFirstException()
    End Sub

    Public Overridable Property financesum() As DbSet(Of financesum)

    ''' <summary>
    ''' Rows come back as the incomesum class, so every column except 自動編號 may be Nothing.
    ''' </summary>
    Public Overridable Property incomesum() As DbSet(Of incomesum)

    Public Overridable Property 綜合一天() As DbSet(Of 綜合一天)

    Public Overridable Property View_weekequity() As DbSet(Of View_weekequity)

    Public Overridable Property 綜合二十天() As DbSet(Of 綜合二十天)

    Public Overridable Property 綜合十天() As DbSet(Of 綜合十天)

    Public Overridable Property 綜合三天() As DbSet(Of 綜合三天)

    Public Overridable Property 綜合五天() As DbSet(Of 綜合五天)

    Public Overridable Property incomechar() As DbSet(Of incomechar)

    Public Overridable Property incomechar1() As DbSet(Of incomechar1)

    Public Overridable Property incomechar2() As DbSet(Of incomechar2)

    Public Overridable Property incomechar3() As DbSet(Of incomechar3)

    Public Overridable Property incomechar4() As DbSet(Of incomechar4)

    Public Overridable Property incomechar5() As DbSet(Of incomechar5)

    Public Overridable Property View_daymerge() As DbSet(Of View_daymerge)

    Public Overridable Property View_主力加法人佔股本比彙總() As DbSet(Of View_主力加法人佔股本比彙總)

    Public Overridable Property View_均線均量彙總() As DbSet(Of View_均線均量彙總)

    Public Overridable Property View_daymergerate() As DbSet(Of View_daymergerate)

    Public Overridable Property View_todaydmistep3() As DbSet(Of View_todaydmistep3)

    Public Overridable Property View_merage1() As DbSet(Of View_merage1)

    Public Overridable Property View_merage2() As DbSet(Of View_merage2)

    Public Overridable Property View_merage3() As DbSet(Of View_merage3)

    Public Overridable Property View_merage4() As DbSet(Of View_merage4)

    Public Overridable Property View_成交值前150名_黃金交叉等() As DbSet(Of View_成交值前150名_黃金交叉等)

    Public Overridable Property View_外資排名一天不含ky() As DbSet(Of View_外資排名一天不含ky)

    Public Overridable Property View_外資排名一天含ky() As DbSet(Of View_外資排名一天含ky)

    Public Overridable Property View_投信排名一天_黃金交叉() As DbSet(Of View_投信排名一天_黃金交叉)

    Public Overridable Property View_外資排名一天_黃金交叉() As DbSet(Of View_外資排名一天_黃金交叉)

    Public Overridable Property View_集中市場1() As DbSet(Of View_集中市場1)

    Public Overridable Property View_櫃買市場1() As DbSet(Of View_櫃買市場1)

    Public Overridable Property incomechar25() As DbSet(Of incomechar25)

    Public Overridable Property incomechar26() As DbSet(Of incomechar26)

    Public Overridable Property incomechar27() As DbSet(Of incomechar27)

    Public Overridable Property incomechar28() As DbSet(Of incomechar28)

    Public Overridable Property incomechar29() As DbSet(Of incomechar29)

    Public Overridable Property winnewdate() As DbSet(Of winnewdate)

    Public Overridable Property winnew() As DbSet(Of winnew)

End Class
