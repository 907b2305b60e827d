' Runs SQL through a MySqlConnector connection and reports failures through the OnError event
' instead of throwing. One constructor takes a finished connection string, and the other fills
' placeholders in a template. LoadDataTable and Execute each open the shared connection when
' needed and convert the SQL with DB30.ToMariaDB before running it. Both close the connection in
' Finally, so it stays open only for the length of one call.
Imports MySqlConnector
Public Class Remote

    Public Event OnError(ByVal ErrorObject As ErrObject)
    Private _SqlConnection As MySqlConnection
    Private _SQLConnectionString As String = Nothing

    Public Sub New(ByVal SQLConnectionString As String)
        _SQLConnectionString = SQLConnectionString
        _SqlConnection = New MySqlConnection(_SQLConnectionString)
    End Sub

    Public Sub New(ByVal ServerName As String, ByVal CatalogName As String, ByVal UserName As String, ByVal Password As String)
        Try
            ' Placeholders are replaced in order: password, user name, catalog, then server.
            _SQLConnectionString = "Password=varPassword;Persist Security Info=True;User ID=varUserName;Initial Catalog=varInitialCatalog;Data Source=varServerName"

            _SQLConnectionString = _SQLConnectionString.Replace("varPassword", Password)
            _SQLConnectionString = _SQLConnectionString.Replace("varUserName", UserName)
            _SQLConnectionString = _SQLConnectionString.Replace("varInitialCatalog", CatalogName)
            _SQLConnectionString = _SQLConnectionString.Replace("varServerName", ServerName)

            _SqlConnection = New MySqlConnection(_SQLConnectionString)
        Catch ex As Exception
            RaiseEvent OnError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty table when opening fails or an error is caught, so callers must watch
    ''' OnError to tell a failure from an empty result.
    ''' </summary>
    Public Function LoadDataTable(ByVal SelectSQLString As String) As DataTable
        Dim dt As New DataTable

        Try
            If (_SqlConnection.State <> ConnectionState.Open) Then
                _SqlConnection.Open()
                If (_SqlConnection.State <> ConnectionState.Open) Then
                    Return dt
                End If
            End If
            ' The adapter fills dt through the already opened connection.
            Dim da As New MySqlDataAdapter(LiveLineD20.DB30.ToMariaDB(SelectSQLString), _SqlConnection)
            da.Fill(dt)
        Catch ex As Exception
            RaiseEvent OnError(Err)
        Finally
            ' Closed after every call, success or failure.
            If _SqlConnection IsNot Nothing Then _SqlConnection.Close()
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Runs a statement that returns no rows; failures surface only through OnError.
    ''' </summary>
    Public Sub Execute(ByVal SQLString As String)
        Try
            If (_SqlConnection.State <> ConnectionState.Open) Then
                _SqlConnection.Open()
                If (_SqlConnection.State <> ConnectionState.Open) Then
                    Exit Sub
                End If
            End If
            Dim cmd As New MySqlCommand(LiveLineD20.DB30.ToMariaDB(SQLString), _SqlConnection)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            RaiseEvent OnError(Err)
        Finally
            If _SqlConnection IsNot Nothing Then _SqlConnection.Close()
        End Try
    End Sub
End Class
