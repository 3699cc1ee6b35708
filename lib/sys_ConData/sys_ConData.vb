' The maker's data access: one connection from the host's .config (connection string "sys_ConData",
' its providerName naming the ADO.NET provider), a current command built by Add_NewCommand and
' Add_MyParametersCommand, and a transaction that every command joins while it is open.
Public Class sys_ConData
    Public Enum cmdType
        TextCommand
        StoredProcedure
    End Enum

    Private ReadOnly factory As DbProviderFactory
    Private ReadOnly con As DbConnection
    Private cmd As DbCommand
    Private tran As DbTransaction

    Public Sub New()
        Dim setting = ConfigurationManager.ConnectionStrings("sys_ConData")
        factory = DbProviderFactories.GetFactory(setting.ProviderName)
        con = factory.CreateConnection()
        con.ConnectionString = setting.ConnectionString
    End Sub

    Public Sub Add_NewCommand(ByVal strSQL As String, Optional ByVal type As cmdType = cmdType.TextCommand)
        cmd = con.CreateCommand()
        cmd.CommandText = strSQL
        cmd.CommandType = If(type = cmdType.StoredProcedure, CommandType.StoredProcedure, CommandType.Text)
        cmd.Transaction = tran
    End Sub

    Public Sub Add_MyParametersCommand(ByVal strName As String, ByVal type As SqlDbType, ByVal value As Object)
        Dim p = cmd.CreateParameter()
        p.ParameterName = strName
        p.DbType = New SqlClient.SqlParameter With {.SqlDbType = type}.DbType
        p.Value = value
        cmd.Parameters.Add(p)
    End Sub

    Public Function Get_NewCommand() As DbCommand
        Return cmd
    End Function

    Public Function ExecQuery_ReturnTable(ByVal strSQL As String) As DataTable
        Add_NewCommand(strSQL)
        Return ExecCommand_ReturnTable(cmd)
    End Function

    Public Function ExecCommand_ReturnTable(ByVal command As DbCommand) As DataTable
        Dim dt As New DataTable
        Using adapter = factory.CreateDataAdapter()
            adapter.SelectCommand = command
            Run(Sub() adapter.Fill(dt))
        End Using
        Return dt
    End Function

    Public Sub ExecCommand_NoReturn(ByVal command As DbCommand)
        Run(Sub() command.ExecuteNonQuery())
    End Sub

    ' Writes the table's added, changed and deleted rows back to the table the select command reads.
    Public Sub UpdateTable(ByVal selectCommand As DbCommand, ByVal table As DataTable)
        Using adapter = factory.CreateDataAdapter(), builder = factory.CreateCommandBuilder()
            adapter.SelectCommand = selectCommand
            builder.DataAdapter = adapter
            Run(Sub()
                    adapter.InsertCommand = builder.GetInsertCommand()
                    adapter.UpdateCommand = builder.GetUpdateCommand()
                    adapter.DeleteCommand = builder.GetDeleteCommand()
                    adapter.Update(table)
                End Sub)
        End Using
    End Sub

    Public Sub BeginTransaction()
        con.Open()
        tran = con.BeginTransaction()
    End Sub

    Public Sub CommitTransaction()
        tran.Commit()
        tran = Nothing
        con.Close()
    End Sub

    Public Sub RollBackTransaction()
        If tran IsNot Nothing Then tran.Rollback()
        tran = Nothing
        con.Close()
    End Sub

    ' Opens the connection for one call; a transaction keeps it open until it ends.
    Private Sub Run(ByVal work As Action)
        If con.State <> ConnectionState.Open Then con.Open()
        Try
            work()
        Finally
            If tran Is Nothing Then con.Close()
        End Try
    End Sub
End Class
