' Code-behind for the error page; it requires session state and injects the shared CSS styling
' into the head literal on the first load.
Imports System.Web.SessionState

Partial Public Class error_multipletabs
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling() 
        End If
    End Sub

End Class
