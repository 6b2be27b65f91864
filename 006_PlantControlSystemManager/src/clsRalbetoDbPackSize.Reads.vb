Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPackSize

#Region " Member Functions "

#Region " GetDataTableSort "

		''' <summary>Get the requested data from the PackSize table.</summary>
		''' <returns>An instance of clsRalbetoDtPackSize containing the retrieved data.</returns>
		Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intPackSizeID As Integer) As clsRalbetoDbPackSize.clsRalbetoDtPackSize

			' Returns a typed table of the rows whose PackSizeID equals intPackSizeID, sorted by
			' strOrderBy. When nothing matches, the table is empty rather than Nothing.
			Dim dtPackSize As clsRalbetoDbPackSize.clsRalbetoDtPackSize

			' Any failure, including connection errors and timeouts, reaches the caller as
			' ApplicationException with the original as InnerException. ThreadAbortException alone
			' is rethrown unwrapped so the abort keeps its own type.
			Try

				' strOrderBy follows the same rule as every sorted overload: it must be a valid
				' ORDER BY list, and an empty string leaves the rows unsorted.
				Dim strSQL As String = "SELECT " & _
				 "[PackSizeID]" & _
				", [PackSizeDescription]" & _
				", [PackSizeEnabled]" & _
				 " FROM [PackSize]" & _
				 " WHERE [PackSizeID] = @PackSizeID" & _
				 " ORDER BY " & OrderByTerm(strOrderBy)


				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						' Fifteen seconds instead of the 30-second default. A timeout raises
						' SqlException, which the Catch below wraps.
						cmdCommand.CommandTimeout = 15

						' Parameters
						cmdCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dtPackSize = New clsRalbetoDtPackSize
							' Fill loads the rows straight into the typed table.
							dapAdapter.Fill(dtPackSize)
						End Using
					End Using

					' Dispose at End Using also closes the connection, so it is released even when
					' Fill throws and this line is skipped.
					cnConnection.Close()
				End Using

			Catch exThread As System.Threading.ThreadAbortException

				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			' dtPackSize is assigned only on the success path, and every failure throws, so Return
			' is never reached with it unset.
			Return dtPackSize
		End Function

#End Region

#Region " GetDataSet "

		''' <summary>Get the requested data from the PackSize table.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetDataSet() As clsRalbetoDsPackSize

			' Returns every PackSize row in the data set's PackSize table, in no guaranteed order.
			Dim dsPackSize As clsRalbetoDsPackSize

			Dim strSQL As String = "SELECT " & _
			"[PackSizeID]" & _
			", [PackSizeDescription]" & _
			", [PackSizeEnabled]" & _
			" FROM [PackSize]"

			Try
				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							' The name "PackSize" maps the result onto the data set's table of
							' that name. A different name would make Fill add a separate untyped
							' table instead.
							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

#End Region

#Region " GetDataSetSort (Sort)"

		''' <summary>Get the requested data from the PackSize table.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsPackSize

			' Returns every PackSize row sorted by strOrderBy. There is no WHERE, so the whole
			' table is read.
			Dim dsPackSize As clsRalbetoDsPackSize

			Dim strSQL As String = "SELECT " & _
			"[PackSizeID]" & _
			", [PackSizeDescription]" & _
			", [PackSizeEnabled]" & _
			" FROM [PackSize]" & _
			" ORDER BY " & OrderByTerm(strOrderBy)

			Try
				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

#End Region

#Region " GetDataSets"

		''' <summary>Get the requested data from the PackSize table.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
			' Exact-match filter built from aspParams. The result is a data set that may hold
			' zero, one or many rows.
			Dim dsPackSize As clsRalbetoDsPackSize

			Try
				Dim strSQL As String
				Dim spParam As SqlParameter
				Dim astrWhere As List(Of String) = New List(Of String)

				' Where
				strSQL = "SELECT " & _
					"[PackSizeID]" & _
					", [PackSizeDescription]" & _
					", [PackSizeEnabled]" & _
					" FROM [PackSize]"

				' Every parameter name is checked before any connection is opened. A name without
				' the leading "@" raises an ApplicationException, which the Catch below wraps in a
				' second ApplicationException.
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					' The column name is the parameter name with its leading and trailing "@"
					' removed. For example, "@PackSizeDescription" becomes "[PackSizeDescription]
					' = @PackSizeDescription". Each parameter name must therefore match a PackSize
					' column exactly.
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
				Next

				' With no parameters the list stays empty and no WHERE is added, so every row in
				' the table is returned. With several parameters the conditions are joined with
				' AND, so a row must match all of them.
				If astrWhere.Count > 0 Then
					strSQL &= " WHERE " & Strings.Join(astrWhere.ToArray, " AND ")
				End If

				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15
						' AddRange hands the caller's SqlParameter objects to this command. A
						' SqlParameter can belong to only one parameter collection, so callers
						' need fresh parameter instances for each call rather than reusing ones
						' already passed in.
						cmdCommand.Parameters.AddRange(aspParams)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

		''' <summary>Get the requested data from the PackSize table.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
			' Same filter as GetDataSet(ParamArray), followed by strOrderBy.
			Dim dsPackSize As clsRalbetoDsPackSize

			Try
				Dim strSQL As String
				Dim spParam As SqlParameter
				Dim astrWhere As List(Of String) = New List(Of String)

				' Where
				strSQL = "SELECT " & _
					"[PackSizeID]" & _
					", [PackSizeDescription]" & _
					", [PackSizeEnabled]" & _
					" FROM [PackSize]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
				Next

				If astrWhere.Count > 0 Then
					strSQL &= " WHERE " & Strings.Join(astrWhere.ToArray, " AND ")
				End If

				' ORDER BY must come after the WHERE clause. strOrderBy is placed in the statement
				' as given and must be a valid ORDER BY list, such as "[PackSizeDescription]
				' DESC".
				strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15
						cmdCommand.Parameters.AddRange(aspParams)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

		''' <summary>Get the requested data from the PackSize table using the LIKE keyword for applicable parameter. This can be used 
		''' to return all records containing the parameters given, even though they have other entries in the table as well.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
			' Like GetDataSet(ParamArray), except that String values are compared with LIKE.
			Dim dsPackSize As clsRalbetoDsPackSize

			Try
				Dim strSQL As String
				Dim spParam As SqlParameter
				Dim astrWhere As List(Of String) = New List(Of String)

				' Where
				strSQL = "SELECT " & _
					"[PackSizeID]" & _
					", [PackSizeDescription]" & _
					", [PackSizeEnabled]" & _
					" FROM [PackSize]"

				' The name check and column mapping follow the same rules as the exact-match
				' overloads. Only the operator differs.
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					' Only parameters whose Value is a String get LIKE. Numbers, booleans and a
					' Value of Nothing still use "=". The caller supplies any wildcards: "%box%"
					' matches text containing "box", while a string with no wildcard behaves much
					' like an exact match.
					If TypeOf spParam.Value Is String Then
						astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
					Else
						astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
					End If
				Next

				If astrWhere.Count > 0 Then
					strSQL &= " WHERE " & Strings.Join(astrWhere.ToArray, " AND ")
				End If

				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15
						cmdCommand.Parameters.AddRange(aspParams)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

		''' <summary>Get the requested data from the PackSize table using the LIKE keyword for applicable parameter. This can be used 
		''' to return all records containing the parameters given, even though they have other entries in the table as well.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
			' Like GetDataSetLike, followed by strOrderBy after the WHERE clause.
			Dim dsPackSize As clsRalbetoDsPackSize

			Try
				Dim strSQL As String
				Dim spParam As SqlParameter
				Dim astrWhere As List(Of String) = New List(Of String)

				' Where
				strSQL = "SELECT " & _
					"[PackSizeID]" & _
					", [PackSizeDescription]" & _
					", [PackSizeEnabled]" & _
					" FROM [PackSize]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					If TypeOf spParam.Value Is String Then
						astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
					Else
						astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
					End If
				Next

				If astrWhere.Count > 0 Then
					strSQL &= " WHERE " & Strings.Join(astrWhere.ToArray, " AND ")
				End If

				' Appended last so the ORDER BY follows any WHERE clause.
				strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15
						cmdCommand.Parameters.AddRange(aspParams)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

#End Region

#Region " GetDataSet"

		''' <summary>Get the requested data from the PackSize table.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetDataSet(ByVal intPackSizeID As Integer) As clsRalbetoDsPackSize

			' Rows whose PackSizeID equals intPackSizeID. When nothing matches, the PackSize table
			' in the data set is empty, not Nothing.
			Dim dsPackSize As clsRalbetoDsPackSize
			Dim strSQL As String

			strSQL = "SELECT " & _
			"[PackSizeID]" & _
			", [PackSizeDescription]" & _
			", [PackSizeEnabled]" & _
			" FROM [PackSize]" & _
			" WHERE [PackSizeID] = @PackSizeID"

			Try
				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15

						' Parameters
						cmdCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

#End Region

#Region " GetDataSetSort "

		''' <summary>Get the requested data from the PackSize table.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intPackSizeID As Integer) As clsRalbetoDsPackSize

			' Same filter as GetDataSet(Integer), sorted by strOrderBy. strOrderBy must be a valid
			' ORDER BY list.
			Dim dsPackSize As clsRalbetoDsPackSize

			Dim strSQL As String = "SELECT " & _
			"[PackSizeID]" & _
			", [PackSizeDescription]" & _
			", [PackSizeEnabled]" & _
			" FROM [PackSize]" & _
			" WHERE [PackSizeID] = @PackSizeID" & _
			" ORDER BY " & OrderByTerm(strOrderBy)


			Try
				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15

						' Parameters
						cmdCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

#End Region

#Region " GetRecord "

		''' <summary>Get the requested data from the PackSize table.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetRecord(ByVal intPackSizeID As Integer) As clsRalbetoDsPackSize

			' Runs the same statement as GetDataSet(Integer). Despite the name, the result is a
			' whole data set, not a single row, and may hold zero rows.
			Dim dsPackSize As clsRalbetoDsPackSize
			Dim strSQL As String

			strSQL = "SELECT " & _
			"[PackSizeID]" & _
			", [PackSizeDescription]" & _
			", [PackSizeEnabled]" & _
			" FROM [PackSize]" & _
			" WHERE [PackSizeID] = @PackSizeID"

			Try
				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15

						' Parameters
						cmdCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetRecord: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

		''' <summary>Get the requested data from the PackSize table.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
			' Same exact-match filter as GetDataSet(ParamArray). With no parameters it returns the
			' whole table.
			Dim dsPackSize As clsRalbetoDsPackSize

			Try
				Dim strSQL As String
				Dim spParam As SqlParameter
				Dim astrWhere As List(Of String) = New List(Of String)

				' Where
				strSQL = "SELECT " & _
					"[PackSizeID]" & _
					", [PackSizeDescription]" & _
					", [PackSizeEnabled]" & _
					" FROM [PackSize]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
				Next

				If astrWhere.Count > 0 Then
					strSQL &= " WHERE " & Strings.Join(astrWhere.ToArray, " AND ")
				End If

				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15
						cmdCommand.Parameters.AddRange(aspParams)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetRecord: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

		''' <summary>Get the requested data from the PackSize table.
		''' This can be used 
		''' to return all records containing the parameters given, even though they have other entries in the table as well.</summary>
		''' <returns>An instance of clsRalbetoDsPackSize containing the retrieved data.</returns>
		Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
			' Same LIKE rule as GetDataSetLike: String values use LIKE and all other values use
			' "=".
			Dim dsPackSize As clsRalbetoDsPackSize

			Try
				Dim strSQL As String
				Dim spParam As SqlParameter
				Dim astrWhere As List(Of String) = New List(Of String)

				' Where
				strSQL = "SELECT " & _
					"[PackSizeID]" & _
					", [PackSizeDescription]" & _
					", [PackSizeEnabled]" & _
					" FROM [PackSize]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					If TypeOf spParam.Value Is String Then
						astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
					Else
						astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
					End If
				Next

				If astrWhere.Count > 0 Then
					strSQL &= " WHERE " & Strings.Join(astrWhere.ToArray, " AND ")
				End If

				Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
					cnConnection.Open()

					Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
						cmdCommand.CommandTimeout = 15
						cmdCommand.Parameters.AddRange(aspParams)

						Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
							dsPackSize = New clsRalbetoDsPackSize

							dapAdapter.Fill(dsPackSize, "PackSize")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exThread As System.Threading.ThreadAbortException
				' Do not log this

				' Pass it up
				Throw
			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetRecord: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return dsPackSize
		End Function

#End Region

#Region " GetDataRow "

		''' <summary>Gets a clsRalbetoDrPackSize object containing the first row from the PackSize table. 
		''' If no rows returned, will return nothing.</summary>
		Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection) As clsRalbetoDbPackSize.clsRalbetoDrPackSize
			' Reads the whole table only to keep its first row. The returned row still refers to
			' its Table, so the filled table stays reachable through it.
			Dim drPackSize As clsRalbetoDbPackSize.clsRalbetoDrPackSize = Nothing

			Try

				Dim strSQL As String = "SELECT " & _
				 "[PackSizeID]" & _
				", [PackSizeDescription]" & _
				", [PackSizeEnabled]" & _
				 " FROM [PackSize]"

				' The caller owns scConnection, and it is neither opened, closed nor disposed
				' here. Fill opens a closed connection and closes it again afterwards, and leaves
				' an already open connection open, so either state works.
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 15

					Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
						Using dtPackSize As clsRalbetoDbPackSize.clsRalbetoDtPackSize = New clsRalbetoDbPackSize.clsRalbetoDtPackSize
							dapAdapter.Fill(dtPackSize)

							' Only row 0 is kept. With no WHERE and no ORDER BY, SQL Server does
							' not define which row comes first, so with several rows the one
							' returned is not fixed. An empty table leaves drPackSize as Nothing.
							If dtPackSize.Rows.Count > 0 Then drPackSize = dtPackSize.Rows(0)
						End Using
					End Using
				End Using

			Catch exThread As System.Threading.ThreadAbortException

				' Do not log this

				' Pass it up
				Throw

			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return drPackSize
		End Function

		''' <summary>Gets a clsRalbetoDrPackSize object containing the first row from the PackSize table based on supplied parameters. 
		''' If no rows returned, will return nothing. If more than one row is returned then only the first row will be 
		''' accessible.</summary>
		Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection, _
		 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbPackSize.clsRalbetoDrPackSize
			' Exact-match filter over the caller's connection. When several rows match, only the
			' first is returned, and without ORDER BY which one that is is not defined.
			Dim drPackSize As clsRalbetoDbPackSize.clsRalbetoDrPackSize = Nothing

			Try
				Dim strSQL As String
				Dim spParam As SqlParameter
				Dim astrWhere As List(Of String) = New List(Of String)

				' Where
				strSQL = "SELECT " & _
					"[PackSizeID]" & _
					", [PackSizeDescription]" & _
					", [PackSizeEnabled]" & _
					" FROM [PackSize]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
				Next

				If astrWhere.Count > 0 Then
					strSQL &= " WHERE " & Strings.Join(astrWhere.ToArray, " AND ")
				End If

				' Built on the caller's connection, so no connection is created or disposed here.
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 15
					' The caller's SqlParameter objects become part of this command, so each call
					' needs its own instances.
					cmdCommand.Parameters.AddRange(aspParams)

					Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)

						Using dtPackSize As clsRalbetoDbPackSize.clsRalbetoDtPackSize = New clsRalbetoDbPackSize.clsRalbetoDtPackSize
							dapAdapter.Fill(dtPackSize)

							' Nothing is returned when no row matches, so callers must test for
							' Nothing before use.
							If dtPackSize.Rows.Count > 0 Then drPackSize = dtPackSize.Rows(0)
						End Using
					End Using
				End Using

			Catch exThread As System.Threading.ThreadAbortException

				' Do not log this

				' Pass it up
				Throw

			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return drPackSize
		End Function

		''' <summary>Gets a clsRalbetoDrPackSize object containing the first row from the PackSize table based on supplied parameters. 
		''' If no rows returned, will return nothing. If more than one row is returned then only the first row will be 
		''' accessible. If any of the parameters are strings, then a LIKE statement is applied so you can return too many 
		''' records.</summary>
		Friend Shared Function GetDataRowLike(ByVal scConnection As Data.SqlClient.SqlConnection, _
		 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbPackSize.clsRalbetoDrPackSize
			' String values use LIKE, so a wildcard pattern can match many rows. Only the first is
			' returned, in an order SQL does not define.
			Dim drPackSize As clsRalbetoDbPackSize.clsRalbetoDrPackSize = Nothing

			Try
				Dim strSQL As String
				Dim spParam As SqlParameter
				Dim astrWhere As List(Of String) = New List(Of String)

				' Where
				strSQL = "SELECT " & _
					"[PackSizeID]" & _
					", [PackSizeDescription]" & _
					", [PackSizeEnabled]" & _
					" FROM [PackSize]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					' Every value that is not a String, including Nothing, falls back to "=".
					If TypeOf spParam.Value Is String Then
						astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
					Else
						astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
					End If
				Next

				If astrWhere.Count > 0 Then
					strSQL &= " WHERE " & Strings.Join(astrWhere.ToArray, " AND ")
				End If

				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 15
					cmdCommand.Parameters.AddRange(aspParams)

					Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)

						Using dtPackSize As clsRalbetoDbPackSize.clsRalbetoDtPackSize = New clsRalbetoDbPackSize.clsRalbetoDtPackSize
							dapAdapter.Fill(dtPackSize)

							If dtPackSize.Rows.Count > 0 Then drPackSize = dtPackSize.Rows(0)
						End Using
					End Using
				End Using

			Catch exThread As System.Threading.ThreadAbortException

				' Do not log this

				' Pass it up
				Throw

			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return drPackSize
		End Function

		''' <summary>Gets a clsRalbetoDrPackSize object containing the first row from the PackSize table based on supplied parameters. 
		''' If no rows returned, will return nothing. If more than one row is returned then only the first row will be 
		''' accessible.</summary>
		Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection, _
		 ByVal intPackSizeID As Integer) As clsRalbetoDbPackSize.clsRalbetoDrPackSize
			' Looks up one row by PackSizeID over the caller's connection. Returns Nothing when
			' the ID is not found.
			Dim drPackSize As clsRalbetoDbPackSize.clsRalbetoDrPackSize = Nothing

			Try
				Dim strSQL As String

				strSQL = "SELECT " & _
					"[PackSizeID]" & _
					", [PackSizeDescription]" & _
					", [PackSizeEnabled]" & _
					" FROM [PackSize]" & _
					" WHERE [PackSizeID] = @PackSizeID"

				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 15

					' Parameters
					cmdCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

					Using dapAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)

						Using dtPackSize As clsRalbetoDbPackSize.clsRalbetoDtPackSize = New clsRalbetoDbPackSize.clsRalbetoDtPackSize
							dapAdapter.Fill(dtPackSize)

							' Returns the first matching row only, or Nothing when no row has this
							' PackSizeID.
							If dtPackSize.Rows.Count > 0 Then drPackSize = dtPackSize.Rows(0)
						End Using
					End Using
				End Using

			Catch exThread As System.Threading.ThreadAbortException

				' Do not log this

				' Pass it up
				Throw

			Catch ex As Exception
				' And throw a new exception
				Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
			End Try

			Return drPackSize
		End Function

#End Region


#End Region

End Class
