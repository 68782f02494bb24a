Public Class SignUpComplete
    Inherits System.Web.UI.Page
    Protected WithEvents FinalizeSignup As System.Web.UI.WebControls.Button

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
    End Sub

    Private Sub FinalizeSignup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinalizeSignup.Click
        Try
            Response.Redirect("index.aspx", False)
        Catch ex As Exception
            Response.Redirect("ErrorPage.aspx?er=" + Server.UrlEncode(ex.ToString()))
        End Try
    End Sub

End Class
