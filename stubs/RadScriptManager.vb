' Stand-in for the commercial control library's script manager, which no registry serves.
' ASP.NET's own ScriptManager does the work: it renders the AJAX client framework through
' ScriptResource.axd and the page request manager with AsyncPostBackTimeout.
Namespace Telerik.Web.UI
    Public Class RadScriptManager
        Inherits System.Web.UI.ScriptManager
    End Class
End Namespace
