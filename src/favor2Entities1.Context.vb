' Gives typed access to fifteen stockinfo tables through one Entity Framework context bound to the
' configured connection named favor2Entities1. The DbContext base constructor fills each DbSet
' property, and queries on a set run against that connection.
Option Strict Off
Option Explicit On

Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Public Class favor2Entities1
    Inherits DbContext

    Public Sub New()
        ' The "name=" form makes Entity Framework require this entry in the config file and throw
        ' if it is missing, rather than creating a database by convention.
        MyBase.New("name=favor2Entities1")
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' Entity Framework calls this only when it tries to build the model from classes, so
        ' throwing stops a connection string without model metadata from silently working.
        Throw New UnintentionalCodeFirstException()
    End Sub

    Public Overridable Property stockinfo01() As DbSet(Of stockinfo01)

    Public Overridable Property stockinfo02() As DbSet(Of stockinfo02)

    Public Overridable Property stockinfo04() As DbSet(Of stockinfo04)

    Public Overridable Property stockinfo05() As DbSet(Of stockinfo05)

    Public Overridable Property stockinfo06() As DbSet(Of stockinfo06)

    Public Overridable Property stockinfo07() As DbSet(Of stockinfo07)

    Public Overridable Property stockinfo08() As DbSet(Of stockinfo08)

    Public Overridable Property stockinfo09() As DbSet(Of stockinfo09)

    Public Overridable Property stockinfo10() As DbSet(Of stockinfo10)

    Public Overridable Property stockinfo11() As DbSet(Of stockinfo11)

    Public Overridable Property stockinfo12() As DbSet(Of stockinfo12)

    Public Overridable Property stockinfo13() As DbSet(Of stockinfo13)

    Public Overridable Property stockinfo14() As DbSet(Of stockinfo14)

    Public Overridable Property stockinfo15() As DbSet(Of stockinfo15)

    Public Overridable Property stockinfo03() As DbSet(Of stockinfo03)

End Class
