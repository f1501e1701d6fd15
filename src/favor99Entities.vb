' Entity Framework context that opens the favor99Entities connection string and exposes one
' queryable set for each row class.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Partial Public Class favor99Entities
    Inherits DbContext

    Public Sub New()
        MyBase.New("name=favor99Entities")
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' Throwing here stops Code First from building the model, so the model must come from the
        ' connection's mapping metadata.
        Throw New UnintentionalCodeFirstException()
    End Sub

    Public Overridable Property adata As DbSet(Of adata)
    Public Overridable Property bdata As DbSet(Of bdata)
    Public Overridable Property cdata As DbSet(Of cdata)

End Class
