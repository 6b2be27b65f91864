' Reads rows of the GradeFed table (code, description and active flag) into data sets through
' SqlDataAdapter. The Get functions run on a connection and transaction supplied by the caller and
' return a new clsDsGradeFed. The Fill subs add rows to a DataSet the caller supplies, either on a
' connection they open from modGlobals.Connection.PcsConnectionString or on one the caller passes
' in. A filter is either a single code or a ParamArray of SqlParameters whose names, minus the
' '@', become column names joined with AND; the Like variants compare string values with LIKE. The
' Sort variants append ORDER BY with the result of OrderByTerm, and every method rethrows failures
' other than a thread abort as an ApplicationException that keeps the original as InnerException.
Option Strict On
Option Explicit On


Partial Friend NotInheritable Class clsDbGradeFed
	'=======================================================================
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal strfldGradeFedCode As String _
       ) As clsDsGradeFed
		' Runs on the caller's connection and transaction. SqlCommand must have its Transaction
		' set when its connection has a pending local transaction, or execution is refused. The
		' caller owns both objects: nothing here opens, commits or closes them.
		Try
			Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] " & _
					"WHERE [fldGradeFedCode] = @fldGradeFedCode"

			Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmdDatabaseCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the .NET String, so the code is sent as
				' nvarchar. A Nothing code is not turned into DBNull, so the server reports the
				' parameter as not supplied, and that error surfaces as the ApplicationException
				' below.
				scmdDatabaseCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
					' Fill adds the matched rows to the GradeFed table of this new data set. A
					' code with no match returns the data set with no rows in that table, not
					' Nothing.
					Dim dsDataSet As New clsDsGradeFed

					'Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "GradeFed")

					' Returning inside the Using blocks still disposes the adapter and the command
					' before control reaches the caller. The data set is disconnected, so it stays
					' usable afterwards.
					Return dsDataSet
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			' This is caught on its own so that a thread abort leaves unwrapped, instead of being
			' turned into an ApplicationException by the general handler below.
			Throw

		Catch Ex As Exception
			' Every other failure, such as a connection error, a timeout or an SQL error, is
			' wrapped with the method and table in the message, and the original is kept as
			' InnerException.
			Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Function
	'=======================================================================
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal strfldGradeFedCode As String _
       ) As clsDsGradeFed
		' Same query, parameter binding and error handling as GetDataSet, so a change to the
		' column list or the filter has to be made in both to keep their results identical.
		Try
			Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] " & _
					"WHERE [fldGradeFedCode] = @fldGradeFedCode"

			Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmdDatabaseCommand.CommandTimeout = 30
				scmdDatabaseCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
					Dim dsDataSet As New clsDsGradeFed

					'Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "GradeFed")

					Return dsDataSet
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.GetRecord: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Function
	'=======================================================================
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGradeFed
           ' Builds one equality term per supplied parameter, so each parameter name must be '@'
           ' followed by an existing GradeFed column name.
           Try
               Dim strSQL As String
               Dim aryWhere As New Generic.List(Of String)

               strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

               For Each spParam As SqlClient.SqlParameter In aspParams
                   ' The same name is written into the SQL text as the placeholder, so a name
                   ' without '@' would not be read as a parameter. It is rejected before any SQL
                   ' is sent.
                   If Not spParam.ParameterName.StartsWith("@") Then
                       Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                   End If

                   ' Trim removes '@' from both ends to get the column name. For example,
                   ' '@fldGradeFedActive' gives '[fldGradeFedActive] = @fldGradeFedActive'. The
                   ' column name is taken verbatim from the parameter name, so a name that is not
                   ' a column fails at the server.
                   aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
               Next

               ' With no parameters the list stays empty and no WHERE is added, so every row is
               ' returned. Two parameters give ' WHERE [fldGradeFedCode] = @fldGradeFedCode AND
               ' [fldGradeFedActive] = @fldGradeFedActive'.
               If aryWhere.Count > 0 Then
                   strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
               End If

               Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                   scmdDatabaseCommand.CommandTimeout = 30
                   ' The caller's SqlParameter objects themselves are attached, so their values
                   ' are what the placeholders bind to. ADO.NET lets a parameter sit in only one
                   ' collection at a time, so parameters still held by another command raise an
                   ' error here.
                   scmdDatabaseCommand.Parameters.AddRange(aspParams)

                   Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
                       Dim dsDataSet As New clsDsGradeFed

                       'Fill the data set.
                       sdaDataAdapter.Fill(dsDataSet, "GradeFed")

                       Return dsDataSet
                   End Using
               End Using

           Catch exThread As Threading.ThreadAbortException
               Throw

           Catch Ex As Exception
               Throw New ApplicationException("clsDbGradeFed.GetRecord: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
           End Try
       End Function
	'=======================================================================
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGradeFed
           ' Works like the ParamArray form of GetRecord, but chooses the comparison operator for
           ' each parameter from the type of its value.
           Try
               Dim strSQL As String
               Dim aryWhere As New Generic.List(Of String)

               strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

               For Each spParam As SqlClient.SqlParameter In aspParams
                   If Not spParam.ParameterName.StartsWith("@") Then
                       Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                   End If

                   ' String values are compared with LIKE so that the caller can embed wildcards.
                   ' '@fldGradeFedDescription' = 'Fed%' gives '[fldGradeFedDescription] LIKE
                   ' @fldGradeFedDescription' and matches descriptions that begin with 'Fed'.
                   ' Underscore and brackets in a string value are pattern characters as well.
                   ' Nothing and DBNull.Value are not String, so they get '='.
                   If TypeOf spParam.Value Is String Then
                       aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                   Else
                       aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                   End If
               Next

               If aryWhere.Count > 0 Then
                   strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
               End If

               Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                   scmdDatabaseCommand.CommandTimeout = 30
                   scmdDatabaseCommand.Parameters.AddRange(aspParams)

                   Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
                       Dim dsDataSet As New clsDsGradeFed

                       'Fill the data set.
                       sdaDataAdapter.Fill(dsDataSet, "GradeFed")

                       Return dsDataSet
                   End Using
               End Using

           Catch exThread As Threading.ThreadAbortException
               Throw

           Catch Ex As Exception
               Throw New ApplicationException("clsDbGradeFed.GetRecord: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
           End Try
       End Function
	'=======================================================================
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' Opens a private connection for the length of the call, so the query never joins a
		' transaction the caller holds. Rows are added to the 'GradeFed' table of dsDataSet. Rows
		' already there are kept, and if that table has a primary key, matching rows are refreshed
		' instead of duplicated.
		Try
			Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The Using block disposes the connection even when Fill throws, so it is released
				' on the error path as well as here.
				scnConnection.Open()

				Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
					scmdDatabaseCommand.CommandTimeout = 30

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
						'Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "GradeFed")
					End Using
				End Using

				' The connection is closed only after the adapter and command are released. If an
				' exception occurs, End Using closes it through Dispose instead.
				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		' strOrderBy is placed after ORDER BY as SQL text, so it must be a valid sort list
		' such as "[fldGradeFedDescription] DESC".
		Try
			' OrderByTerm is evaluated while the SQL string is built, before the connection opens.
			' Any exception it raises is therefore wrapped by the handler below without any
			' contact with the database.
			Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] " & _
					"ORDER BY " & OrderByTerm(strOrderBy)

			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()

				Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
					scmdDatabaseCommand.CommandTimeout = 30

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
						'Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "GradeFed")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Builds the WHERE clause the same way as the ParamArray form of GetRecord, but runs on a
		' private connection and adds the rows to the caller's data set.
		Try
			Dim strSQL As String
			Dim aryWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

			' The names are validated before the connection opens, so a badly named parameter
			' costs no round trip to the server.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()

				Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
					scmdDatabaseCommand.CommandTimeout = 30
					' The parameters are attached after the SQL text is complete. Each placeholder
					' in the WHERE clause has a matching parameter in this collection because both
					' come from the same array.
					scmdDatabaseCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
						'Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "GradeFed")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Combines the equality filter built from the parameters with a sort order.
		Try
			Dim strSQL As String
			Dim aryWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			' ORDER BY must follow the WHERE clause. With no parameters, the text becomes '...
			' FROM [GradeFed] ORDER BY ' followed by the result of OrderByTerm.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()

				Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
					scmdDatabaseCommand.CommandTimeout = 30
					scmdDatabaseCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
						'Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "GradeFed")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Chooses the operator for each parameter as GetRecordLike does, but runs on a private
		' connection and adds the rows to dsDataSet.
		Try
			Dim strSQL As String
			Dim aryWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' A non-string value, for example a Boolean, stays an exact match, while a string
				' becomes a LIKE pattern. The choice is made on the runtime type of Value, not on
				' the parameter's declared SqlDbType.
				If TypeOf spParam.Value Is String Then
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()

				Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
					scmdDatabaseCommand.CommandTimeout = 30
					scmdDatabaseCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
						'Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "GradeFed")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Combines the LIKE-or-equality filter with a sort order, on a private connection.
		Try
			Dim strSQL As String
			Dim aryWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The operator is decided for each parameter separately, so one call can mix a
				' LIKE term on a string column with an '=' term on a non-string column.
				If TypeOf spParam.Value Is String Then
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			' Appended after any WHERE clause. With no parameters, the text is the plain SELECT
			' followed by ORDER BY.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()

				Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
					scmdDatabaseCommand.CommandTimeout = 30
					scmdDatabaseCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
						'Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "GradeFed")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldGradeFedCode As String)
		' Fetches a single code on a private connection and adds the result to the caller's data
		' set rather than returning a new one.
		Try
			Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
							 "FROM [GradeFed] " & _
							 "WHERE [fldGradeFedCode] = @fldGradeFedCode"

			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()

				Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
					scmdDatabaseCommand.CommandTimeout = 30
					' The code is bound as it stands, with no trimming or change of case. Whether
					' it matches therefore depends on the stored value and on the column's
					' collation.
					scmdDatabaseCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
						'Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "GradeFed")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldGradeFedCode As String)
		Try
			' The WHERE clause for the one code comes before ORDER BY. The sort only changes the
			' result if that code matches more than one row.
			Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
							 "FROM [GradeFed] " & _
							 "WHERE [fldGradeFedCode] = @fldGradeFedCode " & _
							 "ORDER BY " & OrderByTerm(strOrderBy)

			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()

				Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
					scmdDatabaseCommand.CommandTimeout = 30
					scmdDatabaseCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
						'Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "GradeFed")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'************************************************************************
	' Description:	Fills the given data set with all records from the table.
	'
	' Parameters:	dsDataSet - The data set to fill.
	'               scConnection - An open database connection
	'
	' Exceptions:	ApplicationException
	'************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
		' The command has no Transaction, so scConnection must not have a pending local
		' transaction, or SqlClient refuses to run the command. If the connection is closed,
		' DataAdapter.Fill opens it for the call and closes it again. In either case the
		' connection is left as it was found and is not disposed here.
		Try
			Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

			Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdDatabaseCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
					'Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "GradeFed")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		' Sorts the rows with OrderByTerm as the other Sort variants do, on the caller's
		' connection. Like the overload above, it must not be given a connection that has a
		' pending transaction.
		Try
			Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] " & _
				"ORDER BY " & OrderByTerm(strOrderBy)

			Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdDatabaseCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
					'Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "GradeFed")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Builds the equality filter from the parameters, then runs it on the connection the
		' caller supplies. The caller keeps ownership of that connection, and it is not closed or
		' disposed here.
		Try
			Dim strSQL As String
			Dim aryWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Produces the same term as the other equality overloads. '@fldGradeFedCode'
				' becomes '[fldGradeFedCode] = @fldGradeFedCode'.
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdDatabaseCommand.CommandTimeout = 30
				' This command does not set a transaction either, so the same rule about pending
				' transactions on scConnection applies.
				scmdDatabaseCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
					'Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "GradeFed")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Combines the equality filter, the sort order and the caller's connection. The WHERE
		' clause is built first and the ORDER BY is added after it.
		Try
			Dim strSQL As String
			Dim aryWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			' ORDER BY is appended after the optional WHERE clause, so that the clause order stays
			' valid whether or not any parameters were supplied.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdDatabaseCommand.CommandTimeout = 30
				scmdDatabaseCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
					'Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "GradeFed")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
	'=======================================================================
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Applies the LIKE-or-equality filter on the caller's connection. That connection is used
		' as given and left open or closed as the caller had it.
		Try
			Dim strSQL As String
			Dim aryWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' A string value becomes a LIKE pattern, so '%' or '_' inside it widens the match.
				' A value with no wildcard characters behaves like an exact comparison.
				If TypeOf spParam.Value Is String Then
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			Using scmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdDatabaseCommand.CommandTimeout = 30
				' The parameters are attached unchanged. Their values reach the server as
				' parameter values, not as part of the SQL text, and only their names appear in
				' the text.
				scmdDatabaseCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdDatabaseCommand)
					'Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "GradeFed")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from table ""GradeFed"": " & Ex.Message, Ex)
		End Try
	End Sub
End Class
