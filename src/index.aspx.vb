Imports System.Web.UI.WebControls

Public Class Index
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    Private Sub InitializeComponent()
    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
    End Sub

#End Region

    Protected WithEvents username As System.Web.UI.WebControls.TextBox
    Protected WithEvents login As System.Web.UI.WebControls.Button
    Protected WithEvents signup As System.Web.UI.WebControls.Button
    Protected WithEvents Password As System.Web.UI.WebControls.TextBox
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents LoginMessage As System.Web.UI.WebControls.Label
    Protected WithEvents Courier As System.Web.UI.WebControls.RadioButton
    Protected WithEvents WebUser As System.Web.UI.WebControls.RadioButton

    Protected WithEvents frmLogin As System.Web.UI.HtmlControls.HtmlForm

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing er key returns Nothing, which VB string comparison treats as equal to "". A
        ' plain first visit therefore skips the message block and leaves LoginMessage unchanged.
        Try
            'Put user code to initialize the page here
            If (Request.QueryString("er") <> "") Then
                Dim ErMSg As String = Request.QueryString("er")
                ' These codes come from the redirects in login_Click and elsewhere. For example,
                ' er=NoUserType shows the user-type prompt, and an unknown code shows nothing.
                If (ErMSg = "BlankUserorPass") Then
                    LoginMessage.Text = "--  Please Enter your Username and  Password  --"
                ElseIf (ErMSg = "NoRights") Then
                    LoginMessage.Text = "--  You are not logged in or don't have the rights to view this page...  --"
                ElseIf (ErMSg = "NoUserorPass") Then
                    LoginMessage.Text = "--  Wrong Username or Password  --"
                Else
                    If (ErMSg = "NoUserType") Then
                        LoginMessage.Text = "--  Please select a user type (Web User, Courier)  --"
                    End If
                End If
            End If
        Catch ex As Exception
            Response.Redirect("ErrorPage.aspx?er=" + Server.UrlEncode(ex.ToString()))
        End Try
    End Sub

    Private Sub signup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles signup.Click
        Try
            ' False avoids a ThreadAbortException, so this Catch only sees real failures.
            Response.Redirect("SignUp.aspx", False)
        Catch ex As Exception
            Response.Redirect("ErrorPage.aspx?er=" + Server.UrlEncode(ex.ToString()))
        End Try
    End Sub

    Private Sub login_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles login.Click
        Try
            ' Or evaluates both sides, which is harmless here because both are plain property
            ' reads. Either field left empty sends the user back with BlankUserorPass before any
            ' database work.
            If (username.Text = "") Or (Password.Text = "") Then
                Response.Redirect("index.aspx?er=BlankUserorPass", False)
            ElseIf (WebUser.Checked = False And Courier.Checked = False) Then
                Response.Redirect("index.aspx?er=NoUserType", False)
            Else
                Dim conn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\Inetpub\wwwroot\WebApplication1\OrderSystem.mdb")
                ' OleDb binds parameters by position, not by name. The two AddWithValue calls
                ' below must stay in the same order as the markers in this SQL.
                Dim oleDa As New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM webUsers WHERE (userName = @userName) AND (password = @password)", conn)
                Dim ds As New DataSet
                oleDa.SelectCommand.Parameters.AddWithValue("@userName", username.Text)
                oleDa.SelectCommand.Parameters.AddWithValue("@password", Password.Text)
                oleDa.Fill(ds)
                oleDa.Dispose()
                conn.Dispose()
                ' The matched row only decides whether login goes ahead. The user type comes
                ' solely from the radio buttons.
                If (ds.Tables(0).Rows.Count = 0) Then
                    Response.Redirect("index.aspx?er=NoUserorPass", False)
                ElseIf (WebUser.Checked) Then
                    ' Later pages can read Session("userType"), which holds either "WebUser" or
                    ' "CourierUser".
                    Session("userType") = "WebUser"
                    Response.Redirect("WebUser/WebUserIndex.aspx", False)
                ElseIf (Courier.Checked) Then
                    Session("userType") = "CourierUser"
                    Response.Redirect("Courier/CourierIndex.aspx", False)
                End If
            End If
        Catch ex As Exception
            Response.Redirect("ErrorPage.aspx?er=" + Server.UrlEncode(ex.ToString()))
        End Try
    End Sub
End Class
