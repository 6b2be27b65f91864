Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders
	''' <summary>
	''' Unfiltered read: returns every row in whatever order the server produces; an empty table
	''' yields a dataset whose table has no rows rather than an error.
	''' </summary>
	Friend Shared Function GetDataSet() As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Execute select query
			Const strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]"
			' Each call opens its own connection from the shared connection string, and End Using
			' disposes it even when Fill throws.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					' Fifteen seconds, half of SqlCommand's 30-second default, so a slow or
					' blocked table surfaces as a timeout (wrapped below) sooner.
					scCommand.CommandTimeout = 15
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						' The function name acts as the return variable; if Fill throws, the Catch
						' rethrows and this half-filled dataset is never returned.
						GetDataSet = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetDataSet, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				' Dispose at End Using would close the connection anyway; when an exception skips
				' this line, disposal still closes it.
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort is not turned into an ApplicationException by
			' the general handler below.
			Throw
		Catch e As Exception
			' The original exception is kept as InnerException and its message is appended, so
			' callers see both this label and the underlying SQL error text.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	''' <summary>
	''' Same read as GetDataSet() but sorted; the text is a Dim rather than a Const because
	''' CheckOrderBy's result is only known at run time and is appended verbatim after " ORDER BY ".
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Execute select query
			Dim strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]" &
				" ORDER BY " & CheckOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					' Same 15-second limit as the unsorted read; sorting a large table server-side
					' counts against it.
					scCommand.CommandTimeout = 15
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetSort = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetDataSetSort, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Prepare select query
			Dim aclsConditions As New List(Of String)
			' Dim, not Const, because a WHERE clause may be appended below.
			Dim strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]"
			Dim p As SqlParameter
			For Each p In aspParams
				' A name such as "OrderID" without '@' fails here, before any connection opens;
				' this ApplicationException is inside the Try, so the handler below wraps it in a
				' second ApplicationException.
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				aclsConditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
			Next
			' With no parameters the list is empty, no WHERE is added, and all rows come back, as
			' in the parameterless overload.
			If aclsConditions.Count > 0 Then strSelect &= " WHERE " & Join(aclsConditions.ToArray(), " AND ")

			' Execute select query
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 15
					' Only parameter names appear in the SQL text; values travel as parameters, so
					' each name must exactly match the placeholder written above.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSet = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetDataSet, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	''' <summary>
	''' Combines the equality filter with sorting; the WHERE clause must be appended before ORDER BY
	''' for the statement to parse.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Prepare select query
			Dim aclsConditions As New List(Of String)
			Dim strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' Same per-parameter rule as GetDataSet: the column name comes from the parameter
				' name with '@' trimmed.
				aclsConditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
			Next
			If aclsConditions.Count > 0 Then strSelect &= " WHERE " & Join(aclsConditions.ToArray(), " AND ")
			' Appended last, after any WHERE, and always present here, even when no parameters
			' were given.
			strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Execute select query
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 15
					' The parameter objects themselves are added, so their names, types and values
					' are sent exactly as the caller built them.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetSort = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetDataSetSort, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	''' <summary>
	''' Pattern filter: string-valued parameters compare with LIKE and all others with =, still
	''' joined with AND.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Prepare select query
			Dim aclsConditions As New List(Of String)
			Dim strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' The choice depends on the runtime type of Value, not on SqlDbType: a Guid,
				' number, date or unset Value uses =, while any String uses LIKE, so "%ABC%"
				' matches substrings and a string without wildcards matches only whole values.
				If TypeOf p.Value Is String Then
					aclsConditions.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
				Else
					aclsConditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
				End If
			Next
			' No parameters means no WHERE and an unfiltered read.
			If aclsConditions.Count > 0 Then strSelect &= " WHERE " & Join(aclsConditions.ToArray(), " AND ")

			' Execute select query
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetLike = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetDataSetLike, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	''' <summary>
	''' Pattern filter plus sorting; conditions follow the same LIKE-or-equals rule as
	''' GetDataSetLike, and ORDER BY is appended after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Prepare select query
			Dim aclsConditions As New List(Of String)
			Dim strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' Checked per parameter, so one call can mix LIKE on text columns with = on
				' others.
				If TypeOf p.Value Is String Then
					aclsConditions.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
				Else
					aclsConditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
				End If
			Next
			If aclsConditions.Count > 0 Then strSelect &= " WHERE " & Join(aclsConditions.ToArray(), " AND ")
			' Always appended, even when the parameter list is empty.
			strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Execute select query
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 15
					' Wildcards inside string values are interpreted by LIKE on the server; they
					' are not escaped here.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetLikeSort = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetDataSetLikeSort, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	Friend Shared Function GetDataSet(ByVal guidSpotlessOrderID As Guid) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Execute select query
			Const strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]" &
				" WHERE [SpotlessOrderID] = @SpotlessOrderID"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 15
					' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid argument, so
					' the comparison is typed.
					scCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSet = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetDataSet, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	''' <summary>
	''' Guid filter plus sorting; the WHERE text is fixed and only the ORDER BY part varies at run
	''' time.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidSpotlessOrderID As Guid) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Execute select query
			Dim strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]" &
				" WHERE [SpotlessOrderID] = @SpotlessOrderID" &
				" ORDER BY " & CheckOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetSort = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetDataSetSort, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	''' <summary>
	''' Runs the same query as GetDataSet(Guid); there is no TOP, so if several rows share the id
	''' all of them are returned, and no match gives an empty table, not an exception.
	''' </summary>
	Friend Shared Function GetRecord(ByVal guidSpotlessOrderID As Guid) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Execute select query
			Dim strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]" &
				" WHERE [SpotlessOrderID] = @SpotlessOrderID"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 15
					' A missing id is not an error; callers must check the row count of the
					' returned table.
					scCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetRecord = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetRecord, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			' Error label names GetRecord, so failures here can be told apart in logs from the
			' GetDataSet family.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	''' <summary>
	''' Equality filter identical to GetDataSet(ParamArray), so a one-row result is not enforced.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Prepare select query
			Dim aclsConditions As New List(Of String)
			Dim strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]"
			Dim p As SqlParameter
			For Each p In aspParams
				' Thrown inside the Try, so it reaches the caller wrapped with the GetRecord
				' label.
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				aclsConditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
			Next
			' An empty parameter list returns the whole table.
			If aclsConditions.Count > 0 Then strSelect &= " WHERE " & Join(aclsConditions.ToArray(), " AND ")

			' Execute select query
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetRecord = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetRecord, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
	''' <summary>
	''' Same LIKE-or-equals rule as GetDataSetLike, reported under the GetRecord label.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try
			' Prepare select query
			Dim aclsConditions As New List(Of String)
			Dim strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' String values use LIKE, so a value with % or _ can match many rows even though
				' the method is named for a record.
				If TypeOf p.Value Is String Then
					aclsConditions.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
				Else
					aclsConditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
				End If
			Next
			If aclsConditions.Count > 0 Then strSelect &= " WHERE " & Join(aclsConditions.ToArray(), " AND ")

			' Execute select query
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 15
					' Values come from the caller's parameter objects; only their names were
					' written into the query text.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetRecordLike = New clsRalbetoDsSpotlessProcessedOrders
						sdaDataAdapter.Fill(GetRecordLike, "SpotlessProcessedOrders")
					End Using ' sdaDataAdapter
				End Using ' scCommand
				scConnection.Close()
			End Using ' scConnection
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			' The original error is kept as InnerException for diagnosis.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function


	''' <summary>
	''' Uses the caller's connection instead of opening its own and never closes or disposes it, so
	''' the caller keeps ownership. Fill opens a closed connection and closes it again, and leaves
	''' an already open one open.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrSpotlessProcessedOrders
		Try
			' Execute select query
			Const strSelect As String = "SELECT" &
				" [SpotlessID]," &
				" [PayloadID]," &
				" [OrderID]," &
				" [BuyerOrderID]," &
				" [SpotlessOrderID]," &
				" [From_SpotlessBranchID]," &
				" [From_SupplierCustNo]," &
				" [From_MincomAxis]," &
				" [To_SpotlessSAPSupplierID]," &
				" [To_SpotlessSupplierID]," &
				" [To_MincomAxis]," &
				" [Sender_SpotlessBranchID]," &
				" [Sender_MincomAxisTPID]," &
				" [Sender_UserAgent]," &
				" [Created]" &
				" FROM [SpotlessProcessedOrders]"
			' No Transaction is set on the command, so a connection with a pending local
			' transaction makes SqlClient reject the command.
			Using scCommand As New SqlCommand(strSelect, scConnection)
				' Same 15-second limit as the other reads.
				scCommand.CommandTimeout = 15
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' The DirectCast below relies on this typed table producing
					' clsRalbetoDrSpotlessProcessedOrders rows. Any other row type would throw
					' InvalidCastException, which is then wrapped.
					Using dt As New clsRalbetoDtSpotlessProcessedOrders
						' Fills the typed table directly, so no table name mapping is involved.
						sdaDataAdapter.Fill(dt)
						' When the table is empty the If is skipped and control falls to End
						' Function, which returns Nothing; callers must test for Nothing.
						If dt.Rows.Count > 0 Then
							' The query has no ORDER BY, so which row comes first is up to the
							' server and can differ between calls.
							Return DirectCast(dt.Rows(0), clsRalbetoDrSpotlessProcessedOrders)
						End If
					End Using ' dt
				End Using ' sdaDataAdapter
			End Using ' scCommand
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			' Covers query errors and cast failures alike, keeping the original as InnerException.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & e.Message, e)
		End Try
	End Function
End Class
