' Stands in for SQL Server, which can't run here: a connection to MariaDB (through MySqlConnector) that takes the
' T-SQL LINQ to SQL sends and hands MariaDB the same work in its own terms. Values stay parameters throughout.
Public Class SqlServerStandIn
	Inherits DbConnection

	Friend ReadOnly Inner As MySqlConnection

	Public Sub New(ByVal connectionString As String)
		Inner = New MySqlConnection(connectionString)
	End Sub

	Public Overrides Property ConnectionString() As String
		Get
			Return Inner.ConnectionString
		End Get
		Set(ByVal value As String)
			Inner.ConnectionString = value
		End Set
	End Property

	Public Overrides ReadOnly Property Database() As String
		Get
			Return Inner.Database
		End Get
	End Property

	Public Overrides ReadOnly Property DataSource() As String
		Get
			Return Inner.DataSource
		End Get
	End Property

	Public Overrides ReadOnly Property ServerVersion() As String
		Get
			Return Inner.ServerVersion
		End Get
	End Property

	Public Overrides ReadOnly Property State() As ConnectionState
		Get
			Return Inner.State
		End Get
	End Property

	Public Overrides Sub Open()
		Inner.Open()
		' MSSQL mode makes MariaDB read [bracketed] identifiers.
		Using command As New MySqlCommand("SET SESSION sql_mode = 'MSSQL'", Inner)
			command.ExecuteNonQuery()
		End Using
	End Sub

	Public Overrides Sub Close()
		Inner.Close()
	End Sub

	Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
		Inner.ChangeDatabase(databaseName)
	End Sub

	Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
		Return New StandInTransaction(Me, Inner.BeginTransaction(isolationLevel))
	End Function

	Protected Overrides Function CreateDbCommand() As DbCommand
		Return New StandInCommand With {.Connection = Me}
	End Function

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then Inner.Dispose()
		MyBase.Dispose(disposing)
	End Sub
End Class

' A transaction whose Connection is the stand-in, as LINQ to SQL checks.
Friend Class StandInTransaction
	Inherits DbTransaction

	Private ReadOnly StandIn As SqlServerStandIn
	Friend ReadOnly Inner As MySqlTransaction

	Public Sub New(ByVal standIn As SqlServerStandIn, ByVal inner As MySqlTransaction)
		Me.StandIn = standIn
		Me.Inner = inner
	End Sub

	Protected Overrides ReadOnly Property DbConnection() As DbConnection
		Get
			Return StandIn
		End Get
	End Property

	Public Overrides ReadOnly Property IsolationLevel() As IsolationLevel
		Get
			Return Inner.IsolationLevel
		End Get
	End Property

	Public Overrides Sub Commit()
		Inner.Commit()
	End Sub

	Public Overrides Sub Rollback()
		Inner.Rollback()
	End Sub

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then Inner.Dispose()
		MyBase.Dispose(disposing)
	End Sub
End Class

' A command that keeps the T-SQL and its parameters as given and runs MariaDB's form of it.
Friend Class StandInCommand
	Inherits DbCommand

	Private ReadOnly Inner As New MySqlCommand()
	Private StandIn As SqlServerStandIn
	Private OuterTransaction As StandInTransaction

	Public Overrides Property CommandText() As String
	''' <summary>
	''' Starts at 0 when left unset, where SqlCommand starts at 30 seconds; the value is passed to
	''' MariaDB as it is.
	''' </summary>
	Public Overrides Property CommandTimeout() As Integer
	Public Overrides Property CommandType() As CommandType = CommandType.Text
	Public Overrides Property DesignTimeVisible() As Boolean
	Public Overrides Property UpdatedRowSource() As UpdateRowSource

	Protected Overrides Property DbConnection() As DbConnection
		Get
			Return StandIn
		End Get
		Set(ByVal value As DbConnection)
			StandIn = CType(value, SqlServerStandIn)
		End Set
	End Property

	Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
		Get
			Return Inner.Parameters
		End Get
	End Property

	Protected Overrides Property DbTransaction() As DbTransaction
		Get
			Return OuterTransaction
		End Get
		Set(ByVal value As DbTransaction)
			OuterTransaction = CType(value, StandInTransaction)
		End Set
	End Property

	Public Overrides Sub Cancel()
		Inner.Cancel()
	End Sub

	''' <summary>
	''' Does nothing, whereas SqlCommand.Prepare makes a prepared version of the command on the
	''' server; commands still run, only unprepared.
	''' </summary>
	Public Overrides Sub Prepare()
	End Sub

	Protected Overrides Function CreateDbParameter() As DbParameter
		Return Inner.CreateParameter()
	End Function

	Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
		Return Translated().ExecuteReader(behavior)
	End Function

	Public Overrides Function ExecuteNonQuery() As Integer
		Dim command As MySqlCommand = Translated()
		Dim result As Integer = command.ExecuteNonQuery()
		CopyOutputs()
		Return result
	End Function

	Public Overrides Function ExecuteScalar() As Object
		Dim command As MySqlCommand = Translated()
		Dim result As Object = command.ExecuteScalar()
		CopyOutputs()
		Return result
	End Function

	' For a procedure call, each OUTPUT parameter of the MariaDB command with the name of the @pN it goes back into.
	Private ReadOnly Outputs As New Dictionary(Of MySqlParameter, String)

	' Turns the T-SQL into MariaDB's: no [dbo]. prefix, LIMIT for TOP, and EXEC as a procedure call.
	Private Function Translated() As MySqlCommand
		Outputs.Clear()
		Dim sql As String = Regex.Replace(CommandText, "\[dbo\]\.", "")
		sql = Regex.Replace(sql, "^SELECT TOP \((\w+)\) (.*)$", "SELECT $2 LIMIT $1", RegexOptions.Singleline)
		Inner.Connection = StandIn.Inner
		Inner.Transaction = If(OuterTransaction Is Nothing, Nothing, OuterTransaction.Inner)
		Inner.CommandTimeout = CommandTimeout
		Dim exec As Match = Regex.Match(sql, "^EXEC @RETURN_VALUE = \[(\w+)\](.*)$", RegexOptions.Singleline)
		If Not exec.Success Then
			Inner.CommandText = sql
			Inner.CommandType = CommandType
			Return Inner
		End If
		Dim command As New MySqlCommand(exec.Groups(1).Value, Inner.Connection, Inner.Transaction)
		command.CommandType = CommandType.StoredProcedure
		command.CommandTimeout = CommandTimeout
		For Each argument As Match In Regex.Matches(exec.Groups(2).Value, "(@\w+) = (@\w+)( OUTPUT)?")
			Dim source As MySqlParameter = Inner.Parameters(argument.Groups(2).Value)
			Dim parameter As MySqlParameter = command.Parameters.AddWithValue(argument.Groups(1).Value, source.Value)
			If argument.Groups(3).Success Then
				parameter.Direction = ParameterDirection.InputOutput
				Outputs.Add(parameter, source.ParameterName)
			End If
		Next
		' A SQL Server procedure without RETURN gives 0.
		Inner.Parameters("@RETURN_VALUE").Value = 0
		' @RETURN_VALUE is always 0 here, while SQL Server hands back whatever value the procedure
		' returns.
		Return command
	End Function

	Private Sub CopyOutputs()
		For Each pair As KeyValuePair(Of MySqlParameter, String) In Outputs
			Inner.Parameters(pair.Value).Value = pair.Key.Value
		Next
	End Sub
End Class
