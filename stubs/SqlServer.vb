' Stand-in for the SQL Server that the program was written for. SqlServerFactory is an ADO.NET
' provider factory (registered in App.config) whose connections open PostgreSQL through Npgsql and
' whose commands rewrite the T-SQL forms that the given SQL uses: "alias = expr" in a select list,
' convert(type, x), and the nvarchar and bit types.
Namespace SqlServerStandIn
    Public NotInheritable Class SqlServerFactory
        Inherits DbProviderFactory
        Public Shared ReadOnly Instance As New SqlServerFactory

        Public Overrides Function CreateConnection() As DbConnection
            Return New StandInConnection
        End Function
        Public Overrides Function CreateCommand() As DbCommand
            Return New StandInCommand(New NpgsqlCommand)
        End Function
        Public Overrides Function CreateParameter() As DbParameter
            Return New NpgsqlParameter
        End Function
        Public Overrides Function CreateDataAdapter() As DbDataAdapter
            Return New StandInDataAdapter
        End Function
        Public Overrides Function CreateCommandBuilder() As DbCommandBuilder
            Return New StandInCommandBuilder
        End Function
    End Class

    Public Class StandInConnection
        Inherits DbConnection
        Friend ReadOnly Inner As New NpgsqlConnection

        Public Overrides Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(value As String)
                Inner.ConnectionString = value
            End Set
        End Property
        Public Overrides ReadOnly Property Database As String
            Get
                Return Inner.Database
            End Get
        End Property
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Inner.DataSource
            End Get
        End Property
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property
        Public Overrides Sub Open()
            Inner.Open()
        End Sub
        Public Overrides Sub Close()
            Inner.Close()
        End Sub
        Public Overrides Sub ChangeDatabase(databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return Inner.BeginTransaction(isolationLevel)
        End Function
        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New StandInCommand(Inner.CreateCommand()) With {.Connection = Me}
        End Function
    End Class

    Public Class StandInCommand
        Inherits DbCommand
        Private ReadOnly inner As NpgsqlCommand
        Private owner As StandInConnection

        Public Sub New(inner As NpgsqlCommand)
            Me.inner = inner
        End Sub

        Public Overrides Property CommandText As String
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property CommandTimeout As Integer
            Get
                Return inner.CommandTimeout
            End Get
            Set(value As Integer)
                inner.CommandTimeout = value
            End Set
        End Property
        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return inner.UpdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                inner.UpdatedRowSource = value
            End Set
        End Property
        Public Overrides Property DesignTimeVisible As Boolean
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return owner
            End Get
            Set(value As DbConnection)
                owner = CType(value, StandInConnection)
                inner.Connection = owner?.Inner
            End Set
        End Property
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return inner.Transaction
            End Get
            Set(value As DbTransaction)
                inner.Transaction = CType(value, NpgsqlTransaction)
            End Set
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return inner.Parameters
            End Get
        End Property
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return inner.CreateParameter()
        End Function
        Public Overrides Sub Cancel()
            inner.Cancel()
        End Sub
        Public Overrides Sub Prepare()
            Translated().Prepare()
        End Sub
        Public Overrides Function ExecuteNonQuery() As Integer
            Return Translated().ExecuteNonQuery()
        End Function
        Public Overrides Function ExecuteScalar() As Object
            Return Translated().ExecuteScalar()
        End Function
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return Translated().ExecuteReader(behavior)
        End Function

        ''' <summary>
        ''' SqlCommand sends its text as written. This stub rewrites it on every execution while
        ''' CommandText keeps the T-SQL. For example, "select Ten = convert(nvarchar(50), a) from t"
        ''' becomes "select CAST(a AS varchar(50)) AS "Ten" from t".
        ''' </summary>
        Private Function Translated() As NpgsqlCommand
            inner.CommandType = CommandType
            inner.CommandText = If(CommandType = CommandType.Text, TSql.Rewrite(CommandText), CommandText)
            Return inner
        End Function
    End Class

    Public Class StandInDataAdapter
        Inherits DbDataAdapter
    End Class

    ' Builds the insert, update and delete commands from the select command's key information.
    ' The caller takes them with GetInsertCommand and the like.
    Public Class StandInCommandBuilder
        Inherits DbCommandBuilder
        ''' <summary>
        ''' Left empty, so parameter types, sizes and precision are not copied from the table's
        ''' schema as SqlCommandBuilder does.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, row As DataRow, statementType As System.Data.StatementType, whereClause As Boolean)
        End Sub
        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function
        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return "@" & parameterName
        End Function
        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function
        ''' <summary>
        ''' Left empty, so the builder does not hook the adapter's row-updating event as
        ''' SqlCommandBuilder does, and nothing is built during Update itself.
        ''' </summary>
        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
        End Sub
    End Class

    ' The T-SQL forms of the given SQL, written the PostgreSQL way.
    Public Module TSql
        Public Function Rewrite(sql As String) As String
            Return Aliases(Converts(sql))
        End Function

        ' convert(type, x) becomes CAST(x AS type), the innermost first.
        Private Function Converts(sql As String) As String
            Do
                Dim found = Regex.Matches(sql, "\bconvert\s*\(", RegexOptions.IgnoreCase)
                If found.Count = 0 Then Return sql
                Dim m = found(found.Count - 1)
                Dim typeStart = m.Index + m.Length
                Dim comma = Scan(sql, typeStart, ","c)
                Dim close = Scan(sql, comma + 1, ")"c)
                Dim type = sql.Substring(typeStart, comma - typeStart).Trim()
                type = Regex.Replace(Regex.Replace(type, "^nvarchar", "varchar", RegexOptions.IgnoreCase), "^bit$", "boolean", RegexOptions.IgnoreCase)
                sql = sql.Substring(0, m.Index) & "CAST(" & sql.Substring(comma + 1, close - comma - 1).Trim() & " AS " & type & ")" & sql.Substring(close + 1)
            Loop
        End Function

        ' "alias = expr" in the select list becomes expr AS "alias" (the alias keeps its case).
        Private Function Aliases(sql As String) As String
            Dim m = Regex.Match(sql, "^\s*select\s", RegexOptions.IgnoreCase)
            If Not m.Success Then Return sql
            Dim listEnd = m.Length - 1
            Do
                listEnd = Scan(sql, listEnd + 1, " "c)
            Loop Until listEnd < 0 OrElse Regex.IsMatch(sql.Substring(listEnd), "^\s+from\b", RegexOptions.IgnoreCase)
            If listEnd < 0 Then listEnd = sql.Length
            Dim items As New List(Of String)
            Dim start = m.Length
            Do
                Dim comma = Scan(sql, start, ","c)
                If comma < 0 OrElse comma > listEnd Then comma = listEnd
                items.Add(Regex.Replace(sql.Substring(start, comma - start), "^(\s*)(\w+)\s*=\s*(.*?)(\s*)$", "$1$3 AS ""$2""$4", RegexOptions.Singleline))
                start = comma + 1
            Loop While start <= listEnd
            Return sql.Substring(0, m.Length) & String.Join(",", items) & sql.Substring(listEnd)
        End Function

        ' The index of the next c, from i on, that stands outside quotes and brackets; -1 if none.
        Private Function Scan(sql As String, i As Integer, c As Char) As Integer
            Dim depth = 0, quoted = False
            For j = i To sql.Length - 1
                If sql(j) = "'"c Then quoted = Not quoted
                If quoted Then Continue For
                If depth = 0 AndAlso sql(j) = c Then Return j
                If sql(j) = "("c Then depth += 1
                If sql(j) = ")"c Then depth -= 1
            Next
            Return -1
        End Function
    End Module
End Namespace
