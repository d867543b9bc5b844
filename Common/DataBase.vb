''' <summary>
''' The database named by the connection string "DataBase" in the host's config file, reached
''' through the factory of the provider that the connection string names.
''' </summary>
Public Class DataBase
    Private Shared ReadOnly Setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("DataBase")
    Public Shared ReadOnly DBProviderFactory As DbProviderFactory = DbProviderFactories.GetFactory(Setting.ProviderName)
    Public Shared ReadOnly Conn As DbConnection = NewConnection()

    Private Shared Function NewConnection() As DbConnection
        Dim connection As DbConnection = DBProviderFactory.CreateConnection()
        connection.ConnectionString = Setting.ConnectionString
        Return connection
    End Function

    ''' <summary>
    ''' Runs sql with the parameters given as name, value pairs and returns the rows it reads. With a
    ''' command the sql runs on it, inside its transaction, and its connection is left as it is;
    ''' without one it runs on a connection of its own.
    ''' </summary>
    Public Shared Function Execute(ByVal sql As String, ByVal cmd As DbCommand, ByVal ParamArray nameValues() As Object) As DataTable
        Dim bOwn As Boolean = cmd Is Nothing
        If bOwn Then
            cmd = DBProviderFactory.CreateCommand()
            cmd.Connection = NewConnection()
            cmd.Connection.Open()
        End If
        Try
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                Dim parameter As DbParameter = cmd.CreateParameter()
                parameter.ParameterName = nameValues(i)
                parameter.Value = nameValues(i + 1)
                cmd.Parameters.Add(parameter)
            Next
            Dim table As New DataTable
            Using reader As DbDataReader = cmd.ExecuteReader()
                table.Load(reader)
            End Using
            Return table
        Finally
            If bOwn Then
                cmd.Connection.Dispose()
                cmd.Dispose()
            End If
        End Try
    End Function
End Class
