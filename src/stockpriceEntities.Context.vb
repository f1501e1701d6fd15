' Reads five stock views through an Entity Framework context on the stockpriceEntities connection
' string, with each view exposed as its own DbSet.
Option Strict Off
Option Explicit On

Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Public Class stockpriceEntities
    Inherits DbContext

    Public Sub New()
        ' Requires the stockpriceEntities entry in the config file and throws when it is missing.
        MyBase.New("name=stockpriceEntities")
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' Prevents Entity Framework from building a model from these classes.
        Throw New UnintentionalCodeFirstException()
    End Sub

    Public Overridable Property View_stockchangedate() As DbSet(Of View_stockchangedate)

    Public Overridable Property View_selectdatemaster() As DbSet(Of View_selectdatemaster)

    Public Overridable Property View_equitybig1000() As DbSet(Of View_equitybig1000)

    Public Overridable Property View_equitybig400() As DbSet(Of View_equitybig400)

    Public Overridable Property View_equitysmall10() As DbSet(Of View_equitysmall10)

End Class
