' Exposes the hero table as a DbSet through an Entity Framework context bound to the
' fromaccessdatabaseEntities connection string, with building a model from classes blocked.
Option Strict Off
Option Explicit On

Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Public Class fromaccessdatabaseEntities
    Inherits DbContext

    Public Sub New()
        MyBase.New("name=fromaccessdatabaseEntities")
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        Throw New UnintentionalCodeFirstException()
    End Sub

    Public Overridable Property hero() As DbSet(Of hero)

End Class
