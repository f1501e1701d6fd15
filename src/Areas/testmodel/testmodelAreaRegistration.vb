' Registers the testmodel MVC area so that URLs starting with testmodel/ reach its controllers,
' with action defaulting to Index and id optional.
Imports System.Web.Mvc

Namespace Areas.testmodel
    Public Class testmodelAreaRegistration
        Inherits AreaRegistration

        Public Overrides ReadOnly Property AreaName As String
            Get
                Return "testmodel"
            End Get
        End Property

        Public Overrides Sub RegisterArea(ByVal context As AreaRegistrationContext)
            ' For example, testmodel/Home maps to Home's Index action with no id, but a URL with
            ' no controller segment does not match.
            context.MapRoute(
                "testmodel_default",
                "testmodel/{controller}/{action}/{id}",
                New With {.action = "Index", .id = UrlParameter.Optional}
            )
        End Sub
    End Class
End Namespace
