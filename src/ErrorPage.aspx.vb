''' <summary>
''' Displays the er query-string value on the page, HTML-encoded so any markup appears as plain
''' text.
''' </summary>
Public Class ErrorPage
    Inherits System.Web.UI.Page
    Protected WithEvents ErrorMessage As System.Web.UI.WebControls.Label

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ErrorMessage.Text = Server.HtmlEncode(Request.QueryString("er"))
    End Sub
End Class
