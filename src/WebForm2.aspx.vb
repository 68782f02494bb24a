Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class WebForm2
    Inherits System.Web.UI.Page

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

    Protected WithEvents Button1 As System.Web.UI.WebControls.Button

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
    End Sub

    ''' <summary>
    ''' Looks up one fixed user name and password pair in the webUsers table. A match goes to
    ''' DeliveryInfo.aspx, and no match goes back to the login page with the NoUserorPass code.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim conn As System.Data.OleDb.OleDbConnection
            Dim oleDa As System.Data.OleDb.OleDbDataAdapter
            Dim ds As New DataSet
            conn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Password="""";User ID=Admin;Data Source=C:\Inetpub\wwwroot\WebApplication1\OrderSystem.mdb;Mode=Share Deny None;Extended Properties="""";Jet OLEDB:System database="""";Jet OLEDB:Registry Path="""";Jet OLEDB:Database Password="""";Jet OLEDB:Engine Type=5;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Global Bulk Transactions=1;Jet OLEDB:New Database Password="""";Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False")
            Dim strSql As String = "SELECT * FROM webUsers WHERE (userName = 'demo_user') AND (password = 'PASSWORD_PLACEHOLDER')"
            oleDa = New System.Data.OleDb.OleDbDataAdapter(strSql, conn)
            ' Fill opens the closed connection itself and closes it afterwards, so there is no
            ' explicit Open. The single result table becomes ds.Tables(0).
            oleDa.Fill(ds)
            oleDa.Dispose()
            conn.Dispose()
            ' Any nonzero row count counts as a match, so two matching rows still lead to
            ' DeliveryInfo.aspx.
            If (ds.Tables(0).Rows.Count <> 0) Then
                Response.Redirect("DeliveryInfo.aspx", False)
            Else
                Response.Redirect("index.aspx?er=NoUserorPass", False)
            End If

        Catch ex As Exception
            ' Unlike the other pages, failures here go to a static ErrorPage.htm without the
            ' exception text. This Redirect ends the response at once because no False argument is
            ' given.
            Response.Redirect("ErrorPage.htm")
        End Try
    End Sub
End Class
