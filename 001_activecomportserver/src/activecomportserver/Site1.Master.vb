Namespace activecomportserver
Partial Public Class Site1
    Inherits System.Web.UI.MasterPage

    ''' <summary>
    ''' Handles the master page's Load event; its body is empty, so loading does nothing extra.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
End Namespace
