Namespace ASP
''' <summary>
''' The application class that the code-behind's ApplicationInstance names. No Global.asax file names
''' it: on Mono one that inherits it is its own base class.
''' </summary>
Public Class global_asax
    Inherits System.Web.HttpApplication
End Class
End Namespace
