Namespace ASP

    ''' <summary>
    ''' Adds nothing to HttpApplication, so requests get only the base class's behaviour.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
