' Reads and writes the ThisOrder table through SqlClient. Three Update overloads differ only in
' where the new values come from: separate typed arguments, a typed row, or SqlParameter objects
' the caller builds. Every Update runs on the connection and transaction the caller passes, so the
' caller opens the connection and commits or rolls back. GetDataRow works outside that
' transaction. None of the UPDATE texts has a WHERE clause, so each call writes the given columns
' into every row of the table, and GetDataRow hands back only the first row it reads. Each command
' gets a 15 second timeout, and failures other than thread aborts come back as
' ApplicationException with the original kept as InnerException.
Partial Friend NotInheritable Class clsRalbetoDbThisOrder

#Region " Constants "

#End Region

#Region " Update "

	''' <summary>
	''' Sets all 37 columns from its arguments in one statement. A Nothing argument, whether an
	''' empty Integer? or a Nothing string, writes NULL into its column rather than leaving the
	''' column unchanged, so callers must pass every current value they want kept.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intbfqty As Integer?, ByVal strbfcomment As String, ByVal intbfhalfqty As Integer?, ByVal strbfhalfcomment As String, ByVal inttloinqty As Integer?, ByVal strtloincomment As String, ByVal inttloinhalfqty As Integer?, ByVal strtloinhalfcomment As String, ByVal intdsqty As Integer?, ByVal strdscomment As String, ByVal intdshalfqty As Integer?, ByVal strdshalfcomment As String, ByVal intwqty As Integer?, ByVal strwcomment As String, ByVal intwhalfqty As Integer?, ByVal strwhalfcomment As String, ByVal intsaqty As Integer?, ByVal strsacomment As String, ByVal intsahalfqty As Integer?, ByVal strsahalfcomment As String, ByVal intthfqty As Integer?, ByVal strthfcomment As String, ByVal intthfhalfqty As Integer?, ByVal strthfhalfcomment As String, ByVal intdicedqty As Integer?, ByVal strdicedcomment As String, ByVal intdicedhalfqty As Integer?, ByVal strdicehalfcomment As String, ByVal intbirdqty As Integer?, ByVal strbirdcomment As String, ByVal intbirdhalfqty As Integer?, ByVal strbirdhalfcomment As String, ByVal intbirdsqty As Integer?, ByVal strbirdscomment As String, ByVal intbirdshalfqty As Integer?, ByVal strbirdshalfcomment As String, ByVal strplucodes As String)
		Try
			' With no WHERE clause every row of ThisOrder receives the same values, and on an
			' empty table the statement succeeds and changes nothing. Each @name here needs a
			' matching Parameters.Add below with exactly the same spelling, or SQL Server stops
			' with an undeclared-variable error.
			Const strSQL As String = "UPDATE [ThisOrder] SET [bfqty] = @bfqty, [bfcomment] = @bfcomment, [bfhalfqty] = @bfhalfqty, [bfhalfcomment] = @bfhalfcomment, [tloinqty] = @tloinqty, [tloincomment] = @tloincomment, [tloinhalfqty] = @tloinhalfqty, [tloinhalfcomment] = @tloinhalfcomment, [dsqty] = @dsqty, [dscomment] = @dscomment, [dshalfqty] = @dshalfqty, [dshalfcomment] = @dshalfcomment, [wqty] = @wqty, [wcomment] = @wcomment, [whalfqty] = @whalfqty, [whalfcomment] = @whalfcomment, [saqty] = @saqty, [sacomment] = @sacomment, [sahalfqty] = @sahalfqty, [sahalfcomment] = @sahalfcomment, [thfqty] = @thfqty, [thfcomment] = @thfcomment, [thfhalfqty] = @thfhalfqty, [thfhalfcomment] = @thfhalfcomment, [dicedqty] = @dicedqty, [dicedcomment] = @dicedcomment, [dicedhalfqty] = @dicedhalfqty, [dicehalfcomment] = @dicehalfcomment, [birdqty] = @birdqty, [birdcomment] = @birdcomment, [birdhalfqty] = @birdhalfqty, [birdhalfcomment] = @birdhalfcomment, [birdsqty] = @birdsqty, [birdscomment] = @birdscomment, [birdshalfqty] = @birdshalfqty, [birdshalfcomment] = @birdshalfcomment, [plucodes] = @plucodes"
			' Passing stTransaction enlists the command in the caller's transaction. SqlClient
			' requires this when the connection has an open local transaction, and scConnection
			' must already be open.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' After fifteen seconds SqlClient raises a timeout SqlException, which the outer
				' Catch wraps like any other failure.
				scCommand.CommandTimeout = 15
				' In SqlClient a parameter value of Nothing means no value was supplied, so an
				' empty Integer? is mapped to DBNull.Value. A value such as 12 is boxed and sent
				' as int 12.
				If intbfqty.HasValue = False Then
					scCommand.Parameters.Add("@bfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@bfqty", SqlDbType.Int).Value = intbfqty
				End If
				' Only Nothing becomes NULL, and an empty string is sent as an empty varchar, so
				' the column ends up '' rather than NULL. No Size is set, so SqlClient sizes the
				' parameter from the string's length.
				If strbfcomment Is Nothing Then
					scCommand.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = strbfcomment
				End If
				If intbfhalfqty.HasValue = False Then
					scCommand.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = intbfhalfqty
				End If
				If strbfhalfcomment Is Nothing Then
					scCommand.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = strbfhalfcomment
				End If
				If inttloinqty.HasValue = False Then
					scCommand.Parameters.Add("@tloinqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@tloinqty", SqlDbType.Int).Value = inttloinqty
				End If
				If strtloincomment Is Nothing Then
					scCommand.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = strtloincomment
				End If
				If inttloinhalfqty.HasValue = False Then
					scCommand.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = inttloinhalfqty
				End If
				If strtloinhalfcomment Is Nothing Then
					scCommand.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = strtloinhalfcomment
				End If
				If intdsqty.HasValue = False Then
					scCommand.Parameters.Add("@dsqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@dsqty", SqlDbType.Int).Value = intdsqty
				End If
				If strdscomment Is Nothing Then
					scCommand.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = strdscomment
				End If
				If intdshalfqty.HasValue = False Then
					scCommand.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = intdshalfqty
				End If
				If strdshalfcomment Is Nothing Then
					scCommand.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = strdshalfcomment
				End If
				If intwqty.HasValue = False Then
					scCommand.Parameters.Add("@wqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@wqty", SqlDbType.Int).Value = intwqty
				End If
				If strwcomment Is Nothing Then
					scCommand.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = strwcomment
				End If
				If intwhalfqty.HasValue = False Then
					scCommand.Parameters.Add("@whalfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@whalfqty", SqlDbType.Int).Value = intwhalfqty
				End If
				If strwhalfcomment Is Nothing Then
					scCommand.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = strwhalfcomment
				End If
				If intsaqty.HasValue = False Then
					scCommand.Parameters.Add("@saqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@saqty", SqlDbType.Int).Value = intsaqty
				End If
				If strsacomment Is Nothing Then
					scCommand.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = strsacomment
				End If
				If intsahalfqty.HasValue = False Then
					scCommand.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = intsahalfqty
				End If
				If strsahalfcomment Is Nothing Then
					scCommand.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = strsahalfcomment
				End If
				If intthfqty.HasValue = False Then
					scCommand.Parameters.Add("@thfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@thfqty", SqlDbType.Int).Value = intthfqty
				End If
				If strthfcomment Is Nothing Then
					scCommand.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = strthfcomment
				End If
				If intthfhalfqty.HasValue = False Then
					scCommand.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = intthfhalfqty
				End If
				If strthfhalfcomment Is Nothing Then
					scCommand.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = strthfhalfcomment
				End If
				If intdicedqty.HasValue = False Then
					scCommand.Parameters.Add("@dicedqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@dicedqty", SqlDbType.Int).Value = intdicedqty
				End If
				If strdicedcomment Is Nothing Then
					scCommand.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = strdicedcomment
				End If
				If intdicedhalfqty.HasValue = False Then
					scCommand.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = intdicedhalfqty
				End If
				' Argument, parameter and column are all spelled dicehalfcomment, and all three
				' must change together if the column is renamed.
				If strdicehalfcomment Is Nothing Then
					scCommand.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = strdicehalfcomment
				End If
				If intbirdqty.HasValue = False Then
					scCommand.Parameters.Add("@birdqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@birdqty", SqlDbType.Int).Value = intbirdqty
				End If
				If strbirdcomment Is Nothing Then
					scCommand.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = strbirdcomment
				End If
				If intbirdhalfqty.HasValue = False Then
					scCommand.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = intbirdhalfqty
				End If
				If strbirdhalfcomment Is Nothing Then
					scCommand.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = strbirdhalfcomment
				End If
				If intbirdsqty.HasValue = False Then
					scCommand.Parameters.Add("@birdsqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@birdsqty", SqlDbType.Int).Value = intbirdsqty
				End If
				If strbirdscomment Is Nothing Then
					scCommand.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = strbirdscomment
				End If
				If intbirdshalfqty.HasValue = False Then
					scCommand.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = intbirdshalfqty
				End If
				If strbirdshalfcomment Is Nothing Then
					scCommand.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = strbirdshalfcomment
				End If
				If strplucodes Is Nothing Then
					scCommand.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = strplucodes
				End If
				' The affected-row count is discarded. With no WHERE clause it equals the table's
				' row count, and updating zero rows raises nothing.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A ThreadAbortException is rethrown unchanged so it is not buried inside an
			' ApplicationException. The runtime would re-raise it at the end of the Catch anyway.
			Throw
		Catch ex As Exception
			' Every other failure is rethrown as ApplicationException with the method name in
			' front of the original message and the original kept as InnerException. That covers a
			' closed connection, a transaction belonging to another connection, a timeout or a
			' constraint error. Rolling back remains the caller's decision.
			Throw New ApplicationException("clsRalbetoDbThisOrder.Update: Error updating record in table ""ThisOrder"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Copies the same 37 columns from a typed row, taking each value as stored, so a DBNull in the
	''' row writes NULL without any Nothing check. A drRow of Nothing raises NullReferenceException
	''' inside the Try, and that is wrapped too.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder)
		Try
			Const strSQL As String = "UPDATE [ThisOrder] SET [bfqty] = @bfqty, [bfcomment] = @bfcomment, [bfhalfqty] = @bfhalfqty, [bfhalfcomment] = @bfhalfcomment, [tloinqty] = @tloinqty, [tloincomment] = @tloincomment, [tloinhalfqty] = @tloinhalfqty, [tloinhalfcomment] = @tloinhalfcomment, [dsqty] = @dsqty, [dscomment] = @dscomment, [dshalfqty] = @dshalfqty, [dshalfcomment] = @dshalfcomment, [wqty] = @wqty, [wcomment] = @wcomment, [whalfqty] = @whalfqty, [whalfcomment] = @whalfcomment, [saqty] = @saqty, [sacomment] = @sacomment, [sahalfqty] = @sahalfqty, [sahalfcomment] = @sahalfcomment, [thfqty] = @thfqty, [thfcomment] = @thfcomment, [thfhalfqty] = @thfhalfqty, [thfhalfcomment] = @thfhalfcomment, [dicedqty] = @dicedqty, [dicedcomment] = @dicedcomment, [dicedhalfqty] = @dicedhalfqty, [dicehalfcomment] = @dicehalfcomment, [birdqty] = @birdqty, [birdcomment] = @birdcomment, [birdhalfqty] = @birdhalfqty, [birdhalfcomment] = @birdhalfcomment, [birdsqty] = @birdsqty, [birdscomment] = @birdscomment, [birdshalfqty] = @birdshalfqty, [birdshalfcomment] = @birdshalfcomment, [plucodes] = @plucodes"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' Item looks the column up by its name constant and returns whatever object the
				' row holds. A value that cannot be converted to int fails when the command runs,
				' not when it is assigned here.
				scCommand.Parameters.Add("@bfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebfqty)
				scCommand.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebfcomment)
				scCommand.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebfhalfqty)
				scCommand.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebfhalfcomment)
				scCommand.Parameters.Add("@tloinqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNametloinqty)
				scCommand.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNametloincomment)
				scCommand.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNametloinhalfqty)
				scCommand.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNametloinhalfcomment)
				scCommand.Parameters.Add("@dsqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamedsqty)
				scCommand.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamedscomment)
				scCommand.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamedshalfqty)
				scCommand.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamedshalfcomment)
				scCommand.Parameters.Add("@wqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamewqty)
				scCommand.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamewcomment)
				scCommand.Parameters.Add("@whalfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamewhalfqty)
				scCommand.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamewhalfcomment)
				scCommand.Parameters.Add("@saqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamesaqty)
				scCommand.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamesacomment)
				scCommand.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamesahalfqty)
				scCommand.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamesahalfcomment)
				scCommand.Parameters.Add("@thfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamethfqty)
				scCommand.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamethfcomment)
				scCommand.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamethfhalfqty)
				scCommand.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamethfhalfcomment)
				scCommand.Parameters.Add("@dicedqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamedicedqty)
				scCommand.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamedicedcomment)
				scCommand.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamedicedhalfqty)
				' The name constant and the parameter keep the dicehalfcomment spelling used in
				' strSQL, so the two must agree.
				scCommand.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamedicehalfcomment)
				scCommand.Parameters.Add("@birdqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebirdqty)
				scCommand.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebirdcomment)
				scCommand.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebirdhalfqty)
				scCommand.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebirdhalfcomment)
				scCommand.Parameters.Add("@birdsqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebirdsqty)
				scCommand.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebirdscomment)
				scCommand.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebirdshalfqty)
				scCommand.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNamebirdshalfcomment)
				' Parameters are bound by name, so the order of these Add calls does not matter.
				' Each placeholder in strSQL still needs exactly one of them.
				scCommand.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbThisOrder.FieldNameplucodes)
				' As in the first overload, every row of the table receives these values and the
				' row count is ignored.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Update: Error updating record in table ""ThisOrder"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates only the columns named by the parameters, so a caller can change one or two columns
	''' and leave the rest alone. The SET list is built at run time from the parameter names.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String
		' Holds one SET fragment per parameter, in the order the parameters were passed.
		Dim istrParams As New List(Of String)
		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Each name serves twice: as the placeholder, and without the '@' as the column
				' name, so a name lacking it is rejected. This exception is raised inside the Try,
				' so it reaches the caller wrapped in a second ApplicationException carrying the
				' Update prefix.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' TrimStart removes every leading '@', so '@bfqty' gives '[bfqty] = @bfqty'. The
				' bracketed name goes straight into the SQL text without being checked against the
				' table, so an unknown name fails only at execution. Two parameters with the same
				' name put the same column twice in the SET list, which SQL Server rejects.
				istrParams.Add("[" & spParam.ParameterName.TrimStart(Chr(64)) & "] = " & spParam.ParameterName)
			Next
			' Example: parameters @bfqty and @plucodes give 'UPDATE [ThisOrder] SET [bfqty] =
			' @bfqty, [plucodes] = @plucodes'. With no parameters the text ends at 'SET ', SQL
			' Server rejects it, and the error is wrapped below. No WHERE clause is added, so the
			' listed columns change in every row.
			strSQL = "UPDATE [ThisOrder] SET " & String.Join(", ", istrParams.ToArray) & ""
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' The caller's own SqlParameter objects are added, so their types, sizes and
				' values are used exactly as set. A parameter that already belongs to another
				' command's collection makes AddRange throw ArgumentException.
				scCommand.Parameters.AddRange(aspParams)
				' Runs inside the caller's transaction like the other overloads, and the
				' affected-row count is ignored.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The same wrapping as the other overloads, so callers cannot tell from the exception
			' type which overload failed.
			Throw New ApplicationException("clsRalbetoDbThisOrder.Update: Error updating record in table ""ThisOrder"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " GetDataRow "

	''' <summary>
	''' Opens its own connection from Connection.RalbetoConnectionString, so it does not take part in
	''' any transaction a caller holds for Update. Returns Nothing when ThisOrder has no rows.
	''' </summary>
	Friend Shared Function GetDataRow() As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder
		' Stays Nothing unless Fill finds at least one row.
		Dim drRow As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder
		drRow = Nothing
		Try
			' There is no ORDER BY, so when the table holds several rows SQL Server decides which
			' one comes first. The column list is the same 37 columns that Update writes.
			Const strSQL As String = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
			' The nested Using blocks dispose the connection, command, adapter and table even when
			' Open or Fill throws.
			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtDataTable As New clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
							' Fill loads every row of ThisOrder into the typed table. The
							' connection is already open, so Fill leaves it open instead of
							' opening and closing it itself.
							sdaDataAdapter.Fill(dtDataTable)
							' When there are no rows the cast is skipped and drRow keeps its
							' Nothing.
							If dtDataTable.Rows.Count > 0 Then
								' The cast expects the typed table to create rows of type
								' clsRalbetoDrThisOrder. Any other row type raises
								' InvalidCastException, which is wrapped below.
								drRow = CType(dtDataTable.Rows(0), clsRalbetoDbThisOrder.clsRalbetoDrThisOrder)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wrapped like the Update failures but with GetDataRow in the prefix, so the message
			' shows whether a read or a write failed.
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataRow: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try
		' The row returned still belongs to the typed table disposed above. It has the type the
		' row overload of Update takes.
		Return drRow
	End Function

#End Region

End Class
