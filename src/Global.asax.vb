Imports System.Web.Mvc
Imports System.Web.Routing

Public Class MvcApplication
    Inherits System.Web.HttpApplication

    Protected Sub Application_Start()
        AreaRegistration.RegisterAllAreas()
        ' Handler requests ending in .axd, and any path ending in .aspx optionally followed by
        ' /more, bypass MVC; they must precede Default, since routes match in order.
        RouteTable.Routes.IgnoreRoute("{resource}.axd/{*pathInfo}")
        RouteTable.Routes.IgnoreRoute("{*allaspx}", New With {.allaspx = ".*\.aspx(/.*)?"})
        RouteTable.Routes.MapRoute(
            name:="Default",
            url:="{controller}/{action}/{id}",
            defaults:=New With {.controller = "Home", .action = "Index", .id = UrlParameter.Optional}
        )
    End Sub
End Class
