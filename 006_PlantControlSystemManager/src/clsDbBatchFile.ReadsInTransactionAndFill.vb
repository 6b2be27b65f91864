Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchFile

   ' ----------------------------------------------------------------------
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile

		' Runs an equality filter built from aspParams, with all conditions joined by AND, then
		' sorts by strOrderBy. An empty parameter list returns every row. strOrderBy is inserted
		' as raw SQL after the WHERE clause, e.g. "[fldBatchFileName] DESC".
		Try
			Dim strSQL As String				' SQL string
			' Holds one condition per parameter, in the order the parameters were passed.
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter

			' The five columns must keep the names that clsDtBatchFile expects, because Fill
			' matches result columns to table columns by name.
			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Add the parameters to the parameter list
			For Each sp In aspParams

				' Ensure this parameter name starts with "@"
				If sp.ParameterName.StartsWith("@") = False Then
					' This is thrown inside the Try, so the caller gets it wrapped by the handler
					' below, with this text after the "Error retrieving data" prefix.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' The column name is the parameter name with '@' trimmed from both ends, e.g.
				' "@fldBatchID" gives "[fldBatchID] = @fldBatchID". Each name must therefore match
				' a BatchFile column exactly.
				aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
			Next

			' Add the Where clause
			If aList.Count > 0 Then
				' A row is returned only if every condition holds.
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Append the Order By
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				' The limit is in seconds. A query still running after 30 seconds fails and is
				' wrapped below.
				cmdCommand.CommandTimeout = 30
				' The objects that named the columns also carry the values, so the names in the
				' WHERE text and in the collection always agree. A SqlParameter can belong to only
				' one collection at a time.
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data table
					GetDataTableSort = New clsDtBatchFile

					' Fill the data table
					sdaDataAdapter.Fill(GetDataTableSort)
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			' Rethrown bare so that an abort is not wrapped in ApplicationException by the handler
			' below.
			Throw

		Catch excA As Exception
			' Every other failure is wrapped here, with the original kept as InnerException.
			Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile

		' Works like the equality filter, except that string values are matched with LIKE, so the
		' caller supplies any wildcards. For example, "Mix%" matches every file name starting with
		' "Mix". There is no ORDER BY, so row order is whatever the server returns.
		Try
			Dim strSQL As String				' SQL string
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Add the parameters to the parameter list
			For Each sp In aspParams

				' Ensure this parameter name starts with "@"
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' If string, use LIKE
				If TypeOf sp.Value Is String Then
					' Without wildcards LIKE behaves as an exact match. The characters '%', '_'
					' and '[' inside the value are treated as pattern syntax.
					aList.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
				Else
					' Non-string values, DBNull included, use '='. Under default ANSI_NULLS a "=
					' NULL" test matches no row.
					aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
				End If
			Next

			' Add the Where clause
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				' Runs on the caller's connection and inside stTransaction. If that connection has
				' a pending local transaction, stTransaction must be that transaction, or the
				' query fails.
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data table
					GetDataTableLike = New clsDtBatchFile

					' Fill the data table
					sdaDataAdapter.Fill(GetDataTableLike)
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile

		' Applies the LIKE filter of GetDataTableLike and then sorts by strOrderBy.
		Try
			Dim strSQL As String				' SQL string
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Add the parameters to the parameter list
			For Each sp In aspParams

				' Ensure this parameter name starts with "@"
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' If string, use LIKE
				If TypeOf sp.Value Is String Then
					' Only the runtime type of Value decides LIKE, not the parameter's SqlDbType.
					aList.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
				End If
			Next

			' Add the Where clause
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Append the Order By
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data table
					GetDataTableLikeSort = New clsDtBatchFile

					' Fill the data table
					sdaDataAdapter.Fill(GetDataTableLikeSort)
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchFileID As Long) As clsDtBatchFile

		' Returns the row whose ID matches. An unknown ID, zero included, gives an empty table,
		' not an error.
		Try
			Dim strSQL As String				' SQL string

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards. An
				' already open connection is left open.
				cmdCommand.CommandTimeout = 30

				' Add the primary key
				cmdCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data table
					GetDataTable = New clsDtBatchFile

					' Fill the data table
					sdaDataAdapter.Fill(GetDataTable)
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function


	' ----------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchFileID As Long) As clsDtBatchFile

		Try
			Dim strSQL As String				' SQL string

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID" _
			 & " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30

				' Add the primary key
				cmdCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data table
					GetDataTableSort = New clsDtBatchFile

					' Fill the data table
					sdaDataAdapter.Fill(GetDataTableSort)
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsBatchFile

		' Reads every row, unfiltered, into the "BatchFile" table of a new typed data set.
		Try
			Dim strSQL As String				' SQL string

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				' The name "BatchFile" in Fill must match the typed data set's table, or the rows
				' land in a newly created table instead.
				cmdCommand.CommandTimeout = 30

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetDataSet = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetDataSet, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsBatchFile

		' Reads every row and sorts by strOrderBy, which is inserted as raw SQL.
		Try
			Dim strSQL As String				' SQL string

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]" _
			 & " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetDataSetSort = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetDataSetSort, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsBatchFile

		' Uses the equality filter of GetDataTableSort without sorting, and returns a data set
		' instead of a table.
		Try
			Dim strSQL As String				' SQL string
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Add the parameters to the parameter list
			For Each sp In aspParams

				' Ensure this parameter name starts with "@"
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' The same name rule applies: "@fldBatchFileActive" becomes "[fldBatchFileActive]
				' = @fldBatchFileActive".
				aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
			Next

			' Add the Where clause
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetDataSet = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetDataSet, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String,
					ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsBatchFile

		' Uses the equality filter and then sorts by strOrderBy. The result goes into the
		' "BatchFile" table of a new data set.
		Try
			Dim strSQL As String				' SQL string
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Add the parameters to the parameter list
			For Each sp In aspParams

				' Ensure this parameter name starts with "@"
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
			Next

			' Add the Where clause
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Append the Order By
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetDataSetSort = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetDataSetSort, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsBatchFile

		' Uses the LIKE filter for string values and '=' for everything else, without sorting, and
		' returns a data set.
		Try
			Dim strSQL As String				' SQL string
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Add the parameters to the parameter list
			For Each sp In aspParams

				' Ensure this parameter name starts with "@"
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' If string, use LIKE
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
				End If
			Next

			' Add the Where clause
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetDataSetLike = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetDataSetLike, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String,
					ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsBatchFile

		' Uses the LIKE filter and then sorts by strOrderBy, returning a data set.
		Try
			Dim strSQL As String				' SQL string
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Add the parameters to the parameter list
			For Each sp In aspParams

				' Ensure this parameter name starts with "@"
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' If string, use LIKE
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
				End If
			Next

			' Add the Where clause
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Append the Order By
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetDataSetLikeSort = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetDataSetLikeSort, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchFileID As Long) As clsDsBatchFile

		' Returns a data set holding the row with this ID. An unknown ID leaves the "BatchFile"
		' table empty.
		Try
			Dim strSQL As String				' SQL string

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30

				' Add the primary key
				cmdCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetDataSet = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetDataSet, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchFileID As Long) As clsDsBatchFile

		' Runs the same query as GetDataSet by ID. An unknown ID gives an empty table rather than
		' an error.
		Try
			Dim strSQL As String				' SQL string

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30

				' Add the primary key
				cmdCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetRecord = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetRecord, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetRecord: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function


	' ----------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsBatchFile

		' Runs the equality filter into a data set. With no parameters it returns every row, not a
		' single record.
		Try
			Dim strSQL As String				' SQL string
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Add the parameters to the parameter list
			For Each sp In aspParams

				' Ensure this parameter name starts with "@"
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
			Next

			' Add the Where clause
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetRecord = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetRecord, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetRecord: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsBatchFile

		' Runs the LIKE filter into a data set. A pattern can match many rows, so callers must not
		' assume a single record.
		Try
			Dim strSQL As String				' SQL string
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Add the parameters to the parameter list
			For Each sp In aspParams

				' Ensure this parameter name starts with "@"
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' If string, use LIKE
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
				End If
			Next

			' Add the Where clause
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Create a command object
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the data adapter
				Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

					' Create the data set
					GetRecordLike = New clsDsBatchFile

					' Fill the data set
					sdaDataAdapter.Fill(GetRecordLike, "BatchFile")
				End Using
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			Throw New ApplicationException("clsDbBatchFile.GetRecord: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Function

	' ----------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		' Opens its own connection from Connection.PcsConnectionString, so the query runs outside
		' any caller transaction. It cannot see that transaction's uncommitted changes.
		Try
			Dim strSQL As String		' SQL string

			strSQL = "" _
			 & "SELECT" _
			 & " [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] " _
			 & "FROM [BatchFile]"

			' Create a connection object
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the connection
				cnConnection.Open()

				' Create a command object
				Using cmdCommand As New SqlCommand(strSQL, cnConnection)

					' Specify 30 seconds for a timeout
					cmdCommand.CommandTimeout = 30

					' Create a data adapter object
					Using sdaAdapter As New SqlDataAdapter(cmdCommand)

						' Rows are added to dsDataSet's existing "BatchFile" table, which Fill
						' creates if it is absent. A second call adds the rows again, unless the
						' table has a primary key, in which case matching rows are refreshed.
						sdaAdapter.Fill(dsDataSet, "BatchFile")
					End Using
				End Using

				' Close the connection
				cnConnection.Close()
			End Using

		Catch excA As System.Threading.ThreadAbortException
			Throw

		Catch excA As Exception
			' The caller's data set may already hold rows from this call when the failure happens,
			' because Fill does not roll back rows it has added.
			Throw New ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & excA.Message, excA)
		End Try

	End Sub

End Class
