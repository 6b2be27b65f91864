Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Data

Partial Friend NotInheritable Class clsDbProductRetail

#Region "GetDataSet"

	''' <summary>
	''' Returns a new typed dataset holding the ProductRetail rows where every parameter matches by
	''' equality. Each parameter name minus its '@' is used as the column name, so it must spell a
	''' real column exactly. scConnection may be closed: the adapter opens it for the fill and
	''' closes it again, and an already open connection is left open. If a transaction is pending on
	''' scConnection, stTransaction must be that transaction or the command will not run; Nothing is
	''' accepted when none is pending. The SqlParameter objects are attached to this call's command,
	''' so pass new instances each time, because a parameter already held by another command's
	''' collection is rejected.
	''' </summary>
	Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					' This is raised inside the Try, so the catch below wraps it again; callers
					' get the "Error retrieving data" message with this one as the inner
					' exception, and nothing has been sent to the server yet.
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
				 aspParam.ParameterName)
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				' Worked example: @fldProductRetailCompanyID and @fldProductRetailLevel give
				' "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID AND
				' [fldProductRetailLevel] = @fldProductRetailLevel". Trim strips every leading and
				' trailing '@', so "@@x@" becomes [x]. With no parameters there is no WHERE and
				' the whole table is returned.
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			'Create the command
			Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Specify command timeout in case database is busy
				scmSelect.CommandTimeout = 30

				'Add parameters
				scmSelect.Parameters.AddRange(aspParams)

				'Create data adapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)
					'Create data set
					GetDataSet = New clsDsProductRetail

					'Fill table
					sdaSelect.Fill(GetDataSet, "ProductRetail")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is passed on unchanged rather than being wrapped as an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' Every other failure, such as an unknown column name, a bad ORDER BY or a lost
			' connection, reaches the caller as ApplicationException with the original as the
			' inner exception. No partly filled dataset is returned.
			Throw New ApplicationException( _
			 "clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same as GetDataSet, but sorted. strOrderBy is copied into the SQL as given, so it must
	''' already be a valid ORDER BY list such as "[fldProductRetailLevel] DESC". An empty string leaves the rows unsorted.
	''' </summary>
	Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
				 aspParam.ParameterName)
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			' SQL requires ORDER BY after WHERE, so this append must stay after the filter is
			' built.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create the command
			Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Specify command timeout in case database is busy
				scmSelect.CommandTimeout = 30

				'Add parameters
				scmSelect.Parameters.AddRange(aspParams)

				'Create data adapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)
					'Create data set
					GetDataSetSort = New clsDsProductRetail

					'Fill table
					sdaSelect.Fill(GetDataSetSort, "ProductRetail")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns a new typed dataset where parameters holding a String are matched with LIKE and all
	''' others with "=". The caller supplies the wildcards: "A%" matches values starting with A,
	''' while "A" with no wildcard acts like an equality test. Connection, transaction and parameter
	''' rules are the same as for GetDataSet.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				If TypeOf (aspParam.Value) Is String Then
					' The choice is made on the runtime type of Value, not on SqlDbType. A
					' parameter holding a number or DBNull takes the "=" branch even when the
					' column is text.
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & _
					 aspParam.ParameterName)
				Else
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
					 aspParam.ParameterName)
				End If
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			'Create the command
			Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Specify command timeout in case database is busy
				scmSelect.CommandTimeout = 30

				'Add parameters
				scmSelect.Parameters.AddRange(aspParams)

				'Create data adapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)
					'Create data set
					GetDataSetLike = New clsDsProductRetail

					'Fill table
					sdaSelect.Fill(GetDataSetLike, "ProductRetail")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Pattern filter plus sorting. Parameter handling follows GetDataSetLike, and strOrderBy
	''' follows the same rules as in GetDataSetSort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				If TypeOf (aspParam.Value) Is String Then
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & _
					 aspParam.ParameterName)
				Else
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
					 aspParam.ParameterName)
				End If
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create the command
			Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Specify command timeout in case database is busy
				scmSelect.CommandTimeout = 30

				'Add parameters
				scmSelect.Parameters.AddRange(aspParams)

				'Create data adapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)
					'Create data set
					GetDataSetLikeSort = New clsDsProductRetail

					'Fill table
					sdaSelect.Fill(GetDataSetLikeSort, "ProductRetail")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Filters by company only. AddWithValue with a Long sends the value as bigint. Every row for
	''' that company is returned, one per level or group if there are several.
	''' </summary>
	Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProductRetailCompanyID As Long) As clsDsProductRetail
		Try
			Dim strSQL As String

			'Define the SQL statement used to retrieve records
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

			'Create the command
			Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Specify command timeout in case database is busy
				scmSelect.CommandTimeout = 30

				'Add parameters
				scmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

				'Create data adapater
				Using sdaSelect As New SqlDataAdapter(scmSelect)
					'Create data set
					GetDataSet = New clsDsProductRetail

					'Fill table
					sdaSelect.Fill(GetDataSet, "ProductRetail")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Runs exactly the same query as the company overload of GetDataSet, so the result is not
	''' limited to one row. Callers that expect a single record must check the row count themselves,
	''' and an unknown company gives an empty table.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProductRetailCompanyID As Long) As clsDsProductRetail
		Try
			Dim strSQL As String

			'Define the SQL statement used to retrieve records
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

			'Create the command
			Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Specify command timeout in case database is busy
				scmSelect.CommandTimeout = 30

				'Add parameters
				scmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

				'Create data adapater
				Using sdaSelect As New SqlDataAdapter(scmSelect)
					'Create data set
					GetRecord = New clsDsProductRetail

					'Fill table
					sdaSelect.Fill(GetRecord, "ProductRetail")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same equality filter as the ParamArray GetDataSet. Despite the name, every row that matches
	''' all parameters is returned, and with no parameters that is the whole table.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
				 aspParam.ParameterName)
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			'Create the command
			Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Specify command timeout in case database is busy
				scmSelect.CommandTimeout = 30

				'Add parameters
				scmSelect.Parameters.AddRange(aspParams)

				'Create data adapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)
					'Create data set
					GetRecord = New clsDsProductRetail

					'Fill table
					sdaSelect.Fill(GetRecord, "ProductRetail")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same LIKE and "=" rules as GetDataSetLike. More than one row can come back.
	''' </summary>
	Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				If TypeOf (aspParam.Value) Is String Then
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & _
					 aspParam.ParameterName)
				Else
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
					 aspParam.ParameterName)
				End If
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			'Create the command
			Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Specify command timeout in case database is busy
				scmSelect.CommandTimeout = 30

				'Add parameters
				scmSelect.Parameters.AddRange(aspParams)

				'Create data adapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)
					'Create data set
					GetRecordLike = New clsDsProductRetail

					'Fill table
					sdaSelect.Fill(GetRecordLike, "ProductRetail")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region "Fill DataSet"

	''' <summary>
	''' Loads the whole table into the caller's dataset under the table name "ProductRetail". It
	''' opens its own connection from the global connection string, so it never takes part in a
	''' caller's transaction. If that table already exists in the dataset with a primary key, rows
	''' with matching keys are refreshed. Without a key, each call appends another copy of the rows.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			Dim strSQL As String

			'Define the SQL statement used to retrieve records
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Create a new read only connection to the pcs database
			Using cnnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				'Open the connection
				cnnSelect.Open()

				'Create the command
				Using cmmSelect As New SqlCommand(strSQL, cnnSelect)

					'Specify command timeout in case database is busy
					cmmSelect.CommandTimeout = 30

					'Create data adapter
					Using dadSelect As New SqlDataAdapter(cmmSelect)
						'Fill table
						dadSelect.Fill(dsDataSet, "ProductRetail")
					End Using
				End Using

				'Close the connection
				cnnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Unfiltered load, sorted by strOrderBy. The order-by text is copied into the SQL as given, so
	''' an invalid value makes the query fail and surfaces as ApplicationException; an empty one
	''' leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			Dim strSQL As String

			'Define the SQL statement used to retrieve records
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] ORDER BY " & OrderByTerm(strOrderBy)

			'Create a new read only connection to the pcs database
			Using cnnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				'Open the connection
				cnnSelect.Open()

				'Create the command
				Using cmmSelect As New SqlCommand(strSQL, cnnSelect)

					'Specify command timeout in case database is busy
					cmmSelect.CommandTimeout = 30

					'Create data adapter
					Using dadSelect As New SqlDataAdapter(cmmSelect)
						'Fill table
						dadSelect.Fill(dsDataSet, "ProductRetail")
					End Using
				End Using

				'Close the connection
				cnnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Equality filter built as in GetDataSet, but filled into the caller's dataset over a
	''' connection of its own. Pass new SqlParameter instances on each call, because these are
	''' attached to this method's command.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
				 aspParam.ParameterName)
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			'Create a new read only connection to the pcs database
			Using cnnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				'Open the connection
				cnnSelect.Open()

				'Create the command
				Using cmmSelect As New SqlCommand(strSQL, cnnSelect)

					'Specify command timeout in case database is busy
					cmmSelect.CommandTimeout = 30

					'Add parameters
					cmmSelect.Parameters.AddRange(aspParams)

					'Create data adapter
					Using dadSelect As New SqlDataAdapter(cmmSelect)
						'Fill table
						dadSelect.Fill(dsDataSet, "ProductRetail")
					End Using
				End Using

				'Close the connection
				cnnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Equality filter plus sorting on a connection of its own. WHERE is built before ORDER BY is
	''' appended, and the two must stay in that order.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
				 aspParam.ParameterName)
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create a new read only connection to the pcs database
			Using cnnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				'Open the connection
				cnnSelect.Open()

				'Create the command
				Using cmmSelect As New SqlCommand(strSQL, cnnSelect)

					'Specify command timeout in case database is busy
					cmmSelect.CommandTimeout = 30

					'Add parameters
					cmmSelect.Parameters.AddRange(aspParams)

					'Create data adapter
					Using dadSelect As New SqlDataAdapter(cmmSelect)
						'Fill table
						dadSelect.Fill(dsDataSet, "ProductRetail")
					End Using
				End Using

				'Close the connection
				cnnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Pattern filter as in GetDataSetLike, filled into the caller's dataset. String values need
	''' their own wildcards to match more than an exact value.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				If TypeOf (aspParam.Value) Is String Then
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & _
					 aspParam.ParameterName)
				Else
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
					 aspParam.ParameterName)
				End If
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			'Create a new read only connection to the pcs database
			Using cnnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				'Open the connection
				cnnSelect.Open()

				'Create the command
				Using cmmSelect As New SqlCommand(strSQL, cnnSelect)

					'Specify command timeout in case database is busy
					cmmSelect.CommandTimeout = 30

					'Add parameters
					cmmSelect.Parameters.AddRange(aspParams)

					'Create data adapter
					Using dadSelect As New SqlDataAdapter(cmmSelect)
						'Fill table
						dadSelect.Fill(dsDataSet, "ProductRetail")
					End Using
				End Using

				'Close the connection
				cnnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Pattern filter plus sorting on a connection of its own, with the same strOrderBy rules as
	''' FillSort.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			'Base sql statement
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

			'Loop through each parameter specified
			For Each aspParam In aspParams
				'Make sure parameter is properly specified
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & aspParam.ParameterName)
				End If

				'Add this parameter to the where clause
				If TypeOf (aspParam.Value) Is String Then
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & _
					 aspParam.ParameterName)
				Else
					strWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
					 aspParam.ParameterName)
				End If
			Next

			'Add the where clause if at least one parameter was provided
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create a new read only connection to the pcs database
			Using cnnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				'Open the connection
				cnnSelect.Open()

				'Create the command
				Using cmmSelect As New SqlCommand(strSQL, cnnSelect)

					'Specify command timeout in case database is busy
					cmmSelect.CommandTimeout = 30

					'Add parameters
					cmmSelect.Parameters.AddRange(aspParams)

					'Create data adapter
					Using dadSelect As New SqlDataAdapter(cmmSelect)
						'Fill table
						dadSelect.Fill(dsDataSet, "ProductRetail")
					End Using
				End Using

				'Close the connection
				cnnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Loads every row for one company into the caller's dataset. The rows are added to any already
	''' present, as described for Fill.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldProductRetailCompanyID As Long)
		Try
			Dim strSQL As String

			'Define the SQL statement used to retrieve records
			strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

			'Create a new read only connection to the pcs database
			Using cnnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				'Open the connection
				cnnSelect.Open()

				'Create the command
				Using cmmSelect As New SqlCommand(strSQL, cnnSelect)

					'Specify command timeout in case database is busy
					cmmSelect.CommandTimeout = 30

					'Add parameters
					cmmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

					'Create data adapter
					Using dadSelect As New SqlDataAdapter(cmmSelect)
						'Fill table
						dadSelect.Fill(dsDataSet, "ProductRetail")
					End Using
				End Using

				'Close the connection
				cnnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
