''' <summary>
''' Runs the sign-up page. It fills the account-type drop-down with "Web User" and "Courier" on the
''' first request only, and it sets the title label on every request. The Create Account button
''' redirects to SignUpComplete.aspx and reads none of the text boxes. Any exception in either
''' handler sends the browser to ErrorPage.aspx, with the exception text URL-encoded into the er
''' query value.
''' </summary>
Public Class SignUp
    Inherits System.Web.UI.Page
    Protected WithEvents State As System.Web.UI.WebControls.TextBox
    Protected WithEvents titleName As System.Web.UI.WebControls.Label

    Protected WithEvents frmSignUp As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Address As System.Web.UI.WebControls.TextBox
    Protected WithEvents SpecificContent As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents PasswordValidation As System.Web.UI.WebControls.TextBox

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

    Protected WithEvents CompanyName As System.Web.UI.WebControls.TextBox
    Protected WithEvents FirstName As System.Web.UI.WebControls.TextBox
    Protected WithEvents LastName As System.Web.UI.WebControls.TextBox
    Protected WithEvents Password As System.Web.UI.WebControls.TextBox
    Protected WithEvents City As System.Web.UI.WebControls.TextBox
    Protected WithEvents Zip As System.Web.UI.WebControls.TextBox
    Protected WithEvents Country As System.Web.UI.WebControls.TextBox
    Protected WithEvents ContactNumber As System.Web.UI.WebControls.TextBox
    Protected WithEvents CreateAccount As System.Web.UI.WebControls.Button
    Protected WithEvents AccountType As System.Web.UI.WebControls.DropDownList
    Protected WithEvents UserName As System.Web.UI.WebControls.TextBox

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' View state brings the items back on postback, so adding them again here would list
            ' each entry twice.
            If Not IsPostBack Then
                AccountType.Items.Add("Web User")
                AccountType.Items.Add("Courier")
            End If
            titleName.Text = "Sign Up"

        Catch ex As Exception
            Response.Redirect("ErrorPage.aspx?er=" + Server.UrlEncode(ex.ToString()))
        End Try
    End Sub

    Private Sub CreateAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateAccount.Click
        Try
            ' Passing False lets the page finish its lifecycle instead of ending the response with
            ' a ThreadAbortException, so the Catch below does not catch the redirect itself.
            Response.Redirect("SignUpComplete.aspx", False)
        Catch ex As Exception
            Response.Redirect("ErrorPage.aspx?er=" + Server.UrlEncode(ex.ToString()))
        End Try
    End Sub
End Class
