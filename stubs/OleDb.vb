' Stand-in for the Jet OLE DB provider (the Windows-only Microsoft Access database engine), which can't be had here.
' It holds only the members that WebForm2 and Index call and hands the work to SQLite: the file that Data Source names is
' opened, by its name, in the site's folder, and the SQL runs as it is.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Implements IDisposable
        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim builder As New DbConnectionStringBuilder
            builder.ConnectionString = connectionString
            Dim dataSource As String = builder("Data Source")
            dataSource = IO.Path.Combine(Web.HttpRuntime.AppDomainAppPath, dataSource.Substring(dataSource.LastIndexOf("\") + 1))
            Connection = New SqliteConnection("Data Source=" + dataSource)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Private ReadOnly Adapter As SqliteDataAdapter

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            Adapter = New SqliteDataAdapter(selectCommandText, selectConnection.Connection)
        End Sub

        Public ReadOnly Property SelectCommand As SqliteCommand
            Get
                Return Adapter.SelectCommand
            End Get
        End Property

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Adapter.Fill(dataSet)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Adapter.Dispose()
        End Sub
    End Class
End Namespace
