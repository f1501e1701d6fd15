Imports System.Web.Mvc

Public Class HomeController
    Inherits System.Web.Mvc.Controller

    Function Index() As ActionResult
        ' With no view name given, View() renders the view that matches the action name, here
        ' Index.
        Return View()
    End Function

    Function About() As ActionResult

        ' The message reaches the view only through ViewData, under the key "Message".
        ViewData("Message") = "Your application description page."

        Return View()
    End Function

    Function Contact() As ActionResult

        ViewData("Message") = "Your contact page."

        Return View()
    End Function

    Function Myhome() As ActionResult

        ' Myhome stores the same message text as Contact.
        ViewData("Message") = "Your contact page."

        Return View()
    End Function
End Class
