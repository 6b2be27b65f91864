Imports PlantControlSystemManager.clsDbBatchProduct
Imports PlantControlSystemManager.clsDbBatchProduct.clsDtBatchProduct
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbBatchProduct

#Region "Get DataTable Methods"
	''' <summary>
	''' Returns a strongly typed DataTable from the BatchProduct table.
	''' This overrides uses the generic select and searches for the specified columns in the search array
	''' </summary>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection,
	  ParamArray aspParams As SqlParameter()) As clsDtBatchProduct

		' Builds "SELECT ... FROM [BatchProduct] WHERE [col1] = @col1 AND [col2] = @col2 ORDER BY
		' <sort list>". Each parameter name, minus its '@', is used as the column name. Example: a
		' parameter "@fldBatchID" with value 12 gives "[fldBatchID] = @fldBatchID". Trim strips
		' every '@' at both ends of the name, not only the leading one. With no parameters there
		' is no WHERE, and every row comes back sorted. A missing '@' and a rejected sort list
		' both throw inside the Try. The caller therefore receives them wrapped in the "Error
		' retrieving data" ApplicationException, with the first exception as InnerException. A
		' ThreadAbortException is caught ahead of the generic handler and rethrown as it is, so it
		' is never wrapped.
		Try
			' This differs from a dataset.  A data table only contains one table.
			' Therefore, do not name it since it is redundant.  Instead, we return
			' the main data.  In this case, it is a database query, so the query
			' results are returned.
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The whereClause is a string
			' that will hold the where statement.
			Dim strQuery As String
			' The whereClause will hold the WHERE part of the SQL.
			' This is everything after the WHERE.  We declare it here
			' because we don't want it to automatically put in a WHERE clause
			' id there is no SWITCH.
			Dim listWhere As New List(Of String)

			' Start the query
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

			' Compute the where parts.  Is simply a list of the passed parameters
			' Therefore, just loop through the passed array of parameters and add them.
			' If the parameter is not preceded by the '@' symbol, throw an error
			For Each sqlParam As SqlParameter In aspParams
				' Throw error if it is not
				If Not sqlParam.ParameterName.StartsWith("@") Then Throw _
				  New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				' This is of the form "field = @field".  This matches the parameter name.
				listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
			Next ' For Each sqlParam As SqlParameter In aspParams
			' Add the WHERE part the SQL query string.
			If listWhere.Count > 0 Then strQuery &= " WHERE " & Join(listWhere.ToArray, " AND ")

			' Add the ORDER BY statement
			strQuery &= " ORDER BY " & ValidOrderBy(strOrderBy)

			' The caller's SqlParameter objects are attached to this command as they are. An
			' instance still held by another command's collection is rejected, so pass new
			' instances for each call. Two parameters with the same name produce the same
			' condition twice and a duplicate parameter declaration, which the server rejects.
			' CommandTimeout is in seconds, and 30 equals the SqlCommand default.
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' We must set the parameter array before we can use it.
				sqlCmd.Parameters.AddRange(aspParams)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' This will call the data adapter to fill the data just as
					' it did for data set.  The only difference is that the name
					' of the table defaults to "Table", not the table name.
					' Therefore, you must reference the first table, e.g. ds.Table(0)
					' instead of ds.TableName.
					' One advantage to a datatable is that it contains its own schema,
					' unlike a dataset.
					' Therefore, it can be simply passed to grids and other controls
					' as needed without needing to specify more than one item.
					' Dont have to use the add
					Dim dtData As New clsDtBatchProduct
					' Fill opens the connection itself when it is closed and closes it again
					' afterwards. An already open connection is left open, which is how these
					' methods never manage the connection themselves. Result columns are matched
					' to the typed table's columns by name. A column renamed in the SELECT would
					' be added as an extra column instead of filling the typed one.
					daData.Fill(dtData)
					' The table is created fresh on every call, so rows never accumulate across
					' calls. With no match it comes back empty, never Nothing.
					Return dtData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataTableSort
	''' <summary>
	''' Returns a strongly typed DataTable from the BatchProduct table.
	''' This overrides uses the generic select and searches for the specified columns in the search array.
	''' The search is of type LIKE so wildcards apply.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataTableLike(scConnection As SqlConnection,
	  ParamArray aspParams As SqlParameter()) As clsDtBatchProduct

		' Same query shape as the exact search, except for String values. A parameter whose Value
		' is a String is compared with LIKE, so '%', '_' and '[...]' in the value act as patterns.
		' Example: "@fldProductCode" = "AB%" matches every code starting with AB. Any other value
		' type uses '=', including a number passed as Integer. A DBNull.Value parameter is not a
		' String, so it gives "= @name", which matches no row under the default ANSI_NULLS
		' setting. No ORDER BY is added, so row order is whatever the server returns.
		Try
			' This differs from a dataset.  A data table only contains one table.
			' Therefore, do not name it since it is redundant.  Instead, we return
			' the main data.  In this case, it is a database query, so the query
			' results are returned.
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The whereClause is a string
			' that will hold the where statement.
			Dim strQuery As String
			' The whereClause will hold the WHERE part of the SQL.
			' This is everything after the WHERE.  We declare it here
			' because we don't want it to automatically put in a WHERE clause
			' id there is no SWITCH.
			Dim listWhere As New List(Of String)

			' Start the query
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

			' Compute the where parts.  Is simply a list of the passed parameters
			' Therefore, just loop through the passed array of parameters and add them.
			' If the parameter is not preceded by the '@' symbol, throw an error
			For Each sqlParam As SqlParameter In aspParams
				' Throw error if it is not
				If Not sqlParam.ParameterName.StartsWith("@") Then Throw _
				  New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				' Decide whether we use like for string search.
				' If the value is a string, use LIKE.  Otherwise, use '='.
				If TypeOf (sqlParam.Value) Is String Then
					' This is of the form "field LIKE @field".  This matches the parameter name.
					listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
				Else
					' This is of the form "field = @field".  This matches the parameter name.
					listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
				End If
			Next ' For Each sqlParam As SqlParameter In aspParams
			' Add the WHERE part the SQL query string.
			If listWhere.Count > 0 Then strQuery &= " WHERE " & Join(listWhere.ToArray, " AND ")

			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' We must set the parameter array before we can use it.
				sqlCmd.Parameters.AddRange(aspParams)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' This will call the data adapter to fill the data just as
					' it did for data set.  The only difference is that the name
					' of the table defaults to "Table", not the table name.
					' Therefore, you must reference the first table, e.g. ds.Table(0)
					' instead of ds.TableName.
					' One advantage to a datatable is that it contains its own schema,
					' unlike a dataset.
					' Therefore, it can be simply passed to grids and other controls
					' as needed without needing to specify more than one item.
					' Dont have to use the add
					Dim dtData As New clsDtBatchProduct
					daData.Fill(dtData)
					Return dtData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataTableLike
	''' <summary>
	''' Returns a strongly typed DataTable from the BatchProduct table.
	''' This overrides uses the generic select and searches for the specified columns in the search array.
	''' The search is of type LIKE so wildcards apply.
	''' </summary>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlConnection,
	  ParamArray aspParams As SqlParameter()) As clsDtBatchProduct

		' LIKE search with sorting. String values are matched as LIKE patterns and other values
		' with '='. The validated sort list comes after the WHERE, and a blank sort list throws
		' even when filters are given.
		Try
			' This differs from a dataset.  A data table only contains one table.
			' Therefore, do not name it since it is redundant.  Instead, we return
			' the main data.  In this case, it is a database query, so the query
			' results are returned.
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The whereClause is a string
			' that will hold the where statement.
			Dim strQuery As String
			' The whereClause will hold the WHERE part of the SQL.
			' This is everything after the WHERE.  We declare it here
			' because we don't want it to automatically put in a WHERE clause
			' id there is no SWITCH.
			Dim listWhere As New List(Of String)

			' Start the query
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

			' Compute the where parts.  Is simply a list of the passed parameters
			' Therefore, just loop through the passed array of parameters and add them.
			' If the parameter is not preceded by the '@' symbol, throw an error
			For Each sqlParam As SqlParameter In aspParams
				' Throw error if it is not
				If Not sqlParam.ParameterName.StartsWith("@") Then Throw _
				  New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				' Decide whether we use like for string search.
				' If the value is a string, use LIKE.  Otherwise, use '='.
				If TypeOf (sqlParam.Value) Is String Then
					' This is of the form "field LIKE @field".  This matches the parameter name.
					listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
				Else
					' This is of the form "field = @field".  This matches the parameter name.
					listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
				End If
			Next ' For Each sqlParam As SqlParameter In aspParams
			' Add the WHERE part the SQL query string.
			If listWhere.Count > 0 Then strQuery &= " WHERE " & Join(listWhere.ToArray, " AND ")

			' Add the ORDER BY statement
			strQuery &= " ORDER BY " & ValidOrderBy(strOrderBy)

			' Parameters are attached unchanged, so the same rules on reuse and duplicate names
			' apply.
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' We must set the parameter array before we can use it.
				sqlCmd.Parameters.AddRange(aspParams)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' This will call the data adapter to fill the data just as
					' it did for data set.  The only difference is that the name
					' of the table defaults to "Table", not the table name.
					' Therefore, you must reference the first table, e.g. ds.Table(0)
					' instead of ds.TableName.
					' One advantage to a datatable is that it contains its own schema,
					' unlike a dataset.
					' Therefore, it can be simply passed to grids and other controls
					' as needed without needing to specify more than one item.
					' Dont have to use the add
					Dim dtData As New clsDtBatchProduct
					' Fill opens and closes a closed connection around the query and leaves an
					' open one open.
					daData.Fill(dtData)
					Return dtData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataTableLikeSort
	''' <summary>
	''' Returns a strongly typed DataTable from the BatchProduct table for the specified key(s).
	''' </summary>
	''' <param name="scConnection">Sql Connection object</param>
	''' <param name="lngfldBatchProductID"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataTable(scConnection As SqlConnection,
	  lngfldBatchProductID As Long) As clsDtBatchProduct

		' Key lookup. The ID is passed as a parameter and never joined into the query text.
		' AddWithValue with a Long sends it as bigint. A missing ID yields an empty table.
		Try
			' This differs from a dataset.  A data table only contains one table.
			' Therefore, do not name it since it is redundant.  Instead, we return
			' the main data.  In this case, it is a database query, so the query
			' results are returned.
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The Where Clause is a string
			' that will hold the Where Statement.
			Dim strQuery As String

			' Start the query
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]" &
			  " WHERE [fldBatchProductID] = @fldBatchProductID"

			' The Where part will be the key column.
			' Generally, you will not return a data table for all the data in the
			' table.  Therefore, use the key column
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' Add the where parameters
				sqlCmd.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' This will call the data adapter to fill the data just as
					' it did for data set.  The only difference is that the Name
					' of the table defaults to "Table", not the table Name.
					' Therefore, you must reference the first table, e.g. ds.Table(0)
					' instead of ds.TableName.
					' One advantage to a datatable is that it contains its own schema,
					' unlike a dataset.
					' Therefore, it can be simply passed to grids and other controls
					' as needed without needing to specify more than one item.
					' Dont have to use the add
					Dim dtData As New clsDtBatchProduct
					daData.Fill(dtData)
					Return dtData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataTable
	''' <summary>
	''' Returns a strongly typed DataTable from the BatchProduct table for the specified key(s).
	''' </summary>
	''' <param name="scConnection">Sql Connection object</param>
	''' <param name="lngfldBatchProductID"></param>
	''' <returns></returns>
	''' <remarks> 	
	''' This method NEVER opens or closes the connection.
	''' </remarks>
	Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection,
	  lngfldBatchProductID As Long) As clsDtBatchProduct

		' Key lookup with the validated sort list appended. The sort order only shows when several
		' rows share the ID. An invalid sort list throws before the command is created, so no
		' query reaches the server.
		Try
			' This differs from a dataset.  A data table only contains one table.
			' Therefore, do not name it since it is redundant.  Instead, we return
			' the main data.  In this case, it is a database query, so the query
			' results are returned.
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The Where Clause is a string
			' that will hold the Where Statement.
			Dim strQuery As String

			' Start the query
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]" &
			  " WHERE [fldBatchProductID] = @fldBatchProductID" & " ORDER BY " & ValidOrderBy(strOrderBy)

			' The Where part will be the key column.
			' Generally, you will not return a data table for all the data in the
			' table.  Therefore, use the key column
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' Add the where parameters
				sqlCmd.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' This will call the data adapter to fill the data just as
					' it did for data set.  The only difference is that the Name
					' of the table defaults to "Table", not the table Name.
					' Therefore, you must reference the first table, e.g. ds.Table(0)
					' instead of ds.TableName.
					' One advantage to a datatable is that it contains its own schema,
					' unlike a dataset.
					' Therefore, it can be simply passed to grids and other controls
					' as needed without needing to specify more than one item.
					' Dont have to use the add
					Dim dtData As New clsDtBatchProduct
					daData.Fill(dtData)
					Return dtData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataTableSort
#End Region ' Get DataTable Methods


#Region "Get DataSet Methods"
	''' <summary>
	''' Returns a strongly typed DataSet for the BatchProduct Table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataSet(scConnection As SqlConnection) As clsDsBatchProduct

		' Reads the entire BatchProduct table with no filter and no order, so the result grows
		' with the table.
		Try
			' Returns the entire table.  This is similar to a SELECT * FROM BatchProduct
			' type of SQL command.
			' This should be used sparingly, if at all.  It should be avoided in most
			' circumstances.
			' Create the SQL statement with out parameters
			' Create a dataAdapter and command
			Dim strQuery As String

			' There is no WHERE clause, so the command takes no parameters.
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' Create the command.  No paramaters needed.
				Using sqlDa As New SqlDataAdapter(sqlCmd)
					' A new data set on every call, so repeated calls never add rows to an earlier
					' result.
					Dim dsData As New clsDsBatchProduct
					' Create the data adapter and fill the data set.
					sqlDa.Fill(dsData, "BatchProduct")
					' An empty table still produces a data set whose BatchProduct table has no
					' rows.
					Return dsData
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataSet
	''' <summary>
	''' Returns a strongly typed DataSet for the BatchProduct Table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection) _
	  As clsDsBatchProduct
		' Whole table, sorted by the validated sort list. A blank or Nothing sort list throws, and
		' the caller sees it wrapped in the GetDataSet message.
		Try
			' Returns the entire table.  This is similar to a SELECT * FROM BatchProduct
			' type of SQL command.
			' This should be used sparingly, if at all.  It should be avoided in most
			' circumstances.
			' Create the SQL statement with out parameters
			' Create a dataAdapter and command
			Dim strQuery As String

			' The sort list is checked while the text is built, before any command exists.
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]" _
			  & " ORDER BY " & ValidOrderBy(strOrderBy)
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' Create the command.  No paramaters needed.
				Using sqlDa As New SqlDataAdapter(sqlCmd)
					Dim dsData As New clsDsBatchProduct
					' Create the data adapter and fill the data set.
					sqlDa.Fill(dsData, "BatchProduct")
					Return dsData
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataSetSort
	''' <summary>
	''' Returns a strongly typed DataSet from the BatchProduct table. 
	''' This overrides uses the generic select and searches for the specified columns in the search array
	''' </summary>
	''' <param name="scConnection"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataSet(scConnection As SqlConnection,
	  ParamArray aspParams As SqlParameter()) As clsDsBatchProduct
		' Exact-match search returning a data set. Each "@col" becomes "[col] = @col" and the
		' conditions are joined with AND. With no parameters the whole table is returned.
		Try
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The whereClause is a string
			' that will hold the where statement.
			Dim strQuery As String
			' The whereClause will hold the WHERE part of the SQL.
			' This is everything After the WHERE.  We declare it here
			' because we don't want it to automatically put in a WHERE clause
			' id there is no SWITCH.
			Dim listWhere As New List(Of String)

			' Start the query
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

			' Compute the where parts.  Is simply a list of the passed parameters
			' Therefore, just loop through the passed array of parameters and add them.
			' If the parameter is not preceded by the '@' symbol, throw an error
			For Each sqlParam As SqlParameter In aspParams
				' Throw error if it is not
				If Not sqlParam.ParameterName.StartsWith("@") Then Throw _
				  New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				' This is of the form "field = @field".  This matches the parameter name.
				listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
			Next ' For Each sqlParam As SqlParameter In aspParams
			' Add the WHERE part the SQL query string.
			If listWhere.Count > 0 Then strQuery &= " WHERE " & Join(listWhere.ToArray, " AND ")

			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' We must set the parameter array before we can use it.
				sqlCmd.Parameters.AddRange(aspParams)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' The table is filled under the name "BatchProduct".
					Dim dsData As New clsDsBatchProduct
					' Rows go into the data set table named "BatchProduct". If the typed data set
					' defines a table of that name it is filled; otherwise a table of that name is
					' added. Code reading dsData.Tables("BatchProduct") relies on this exact name.
					daData.Fill(dsData, "BatchProduct")
					Return dsData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataSet
	''' <summary>
	''' Returns a strongly typed DataSet from the BatchProduct table. 
	''' This overrides uses the generic select and searches for the specified columns in the search array
	''' </summary>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection,
	  ParamArray aspParams As SqlParameter()) As clsDsBatchProduct

		' As the exact-match data set search, with the validated sort list after the WHERE.
		Try
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The whereClause is a string
			' that will hold the where statement.
			Dim strQuery As String
			' The whereClause will hold the WHERE part of the SQL.
			' This is everything After the WHERE.  We declare it here
			' because we don't want it to automatically put in a WHERE clause
			' id there is no SWITCH.
			Dim listWhere As New List(Of String)

			' Start the query
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

			' Compute the where parts.  Is simply a list of the passed parameters
			' Therefore, just loop through the passed array of parameters and add them.
			' If the parameter is not preceded by the '@' symbol, throw an error
			For Each sqlParam As SqlParameter In aspParams
				' Throw error if it is not
				If Not sqlParam.ParameterName.StartsWith("@") Then Throw _
				  New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				' This is of the form "field = @field".  This matches the parameter name.
				listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
			Next ' For Each sqlParam As SqlParameter In aspParams
			' Add the WHERE part the SQL query string.
			If listWhere.Count > 0 Then strQuery &= " WHERE " & Join(listWhere.ToArray, " AND ")

			' Add the ORDER BY statement
			strQuery &= " ORDER BY " & ValidOrderBy(strOrderBy)

			' The caller's parameter objects are attached directly, so the same instances cannot
			' stay attached to another command.
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' We must set the parameter array before we can use it.
				sqlCmd.Parameters.AddRange(aspParams)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' The table is filled under the name "BatchProduct".
					Dim dsData As New clsDsBatchProduct
					daData.Fill(dsData, "BatchProduct")
					Return dsData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataSetSort
	''' <summary>
	''' Returns a strongly typed DataSet from the BatchProduct table. 
	''' This overrides uses the generic select and searches for the specified columns in the search array.
	''' The search is of type LIKE so wildcards apply.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataSetLike(scConnection As SqlConnection,
	  ParamArray aspParams As SqlParameter()) As clsDsBatchProduct

		' LIKE search returning a data set, unsorted. String values are LIKE patterns, and every
		' other value, DBNull included, is compared with '='.
		Try
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The whereClause is a string
			' that will hold the where statement.
			Dim strQuery As String
			' The whereClause will hold the WHERE part of the SQL.
			' This is everything After the WHERE.  We declare it here
			' because we don't want it to automatically put in a WHERE clause
			' id there is no SWITCH.
			Dim listWhere As New List(Of String)

			' Start the query
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

			' Compute the where parts.  Is simply a list of the passed parameters
			' Therefore, just loop through the passed array of parameters and add them.
			' If the parameter is not preceded by the '@' symbol, throw an error
			For Each sqlParam As SqlParameter In aspParams
				' Throw error if it is not
				If Not sqlParam.ParameterName.StartsWith("@") Then Throw _
				  New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				' Decide whether we use like for string search.
				' If the value is a string, use LIKE.  Otherwise, use '='.
				If TypeOf (sqlParam.Value) Is String Then
					' This is of the form "field LIKE @field".  This matches the parameter name.
					listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
				Else
					' This is of the form "field = @field".  This matches the parameter Name.
					listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
				End If
			Next ' For Each sqlParam As SqlParameter In aspParams
			' Add the WHERE part the SQL query string.
			If listWhere.Count > 0 Then strQuery &= " WHERE " & Join(listWhere.ToArray, " AND ")

			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' We must set the parameter array before we can use it.
				sqlCmd.Parameters.AddRange(aspParams)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' The table is filled under the name "BatchProduct".
					Dim dsData As New clsDsBatchProduct
					' Fill manages a closed connection for the duration of the query only.
					daData.Fill(dsData, "BatchProduct")
					Return dsData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataSetLike
	''' <summary>
	''' Returns a strongly typed DataSet from the BatchProduct table. 
	''' This overrides uses the generic select and searches for the specified columns in the search array.
	''' The search is of type LIKE so wildcards apply.
	''' </summary>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection"></param>
	''' <returns></returns>
	''' <remarks>This method NEVER opens or closes the connection.</remarks>
	Friend Overloads Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection,
	  ParamArray aspParams As SqlParameter()) As clsDsBatchProduct
		' LIKE search returning a data set, followed by the validated sort list. The
		' string/non-string choice is made per parameter, so text and numeric filters can be
		' mixed.
		Try
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The whereClause is a string
			' that will hold the where statement.
			Dim strQuery As String
			' The whereClause will hold the WHERE part of the SQL.
			' This is everything After the WHERE.  We declare it here
			' because we don't want it to automatically put in a WHERE clause
			' id there is no SWITCH.
			Dim listWhere As New List(Of String)

			' Start the query
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

			' Compute the where parts.  Is simply a list of the passed parameters
			' Therefore, just loop through the passed array of parameters and add them.
			' If the parameter is not preceded by the '@' symbol, throw an error
			For Each sqlParam As SqlParameter In aspParams
				' Throw error if it is not
				If Not sqlParam.ParameterName.StartsWith("@") Then Throw _
				  New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				' Decide whether we use like for string search.
				' If the value is a string, use LIKE.  Otherwise, use '='.
				If TypeOf (sqlParam.Value) Is String Then
					' This is of the form "field LIKE @field".  This matches the parameter name.
					listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
				Else
					' This is of the form "field = @field".  This matches the parameter Name.
					listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
				End If
			Next ' For Each sqlParam As SqlParameter In aspParams
			' Add the WHERE part the SQL query string.
			If listWhere.Count > 0 Then strQuery &= " WHERE " & Join(listWhere.ToArray, " AND ")

			' Add the ORDER BY statement
			strQuery &= " ORDER BY " & ValidOrderBy(strOrderBy)

			' Parameter names must be unique and must name columns of BatchProduct, or the server
			' rejects the query and the error comes back wrapped.
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' We must set the parameter array before we can use it.
				sqlCmd.Parameters.AddRange(aspParams)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' The table is filled under the name "BatchProduct".
					Dim dsData As New clsDsBatchProduct
					daData.Fill(dsData, "BatchProduct")
					Return dsData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataSetLikeSort
	''' <summary>
	''' Returns a strongly typed DataSet for the BatchProduct table for the specified key(s).
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="lngfldBatchProductID"></param>
	''' <returns>
	''' The raw data are returned in dataSet.Table(0).  The table is always called the table
	''' name (e.g. "BatchProduct").  Or, you may access the table by dataSet.Tables(0).  In
	''' this case, assuming you are only returning one table, the index is always zero.
	''' </returns>
	''' <remarks>
	''' This method NEVER opens or closes the connection.
	''' </remarks>
	Friend Overloads Shared Function GetDataSet(scConnection As SqlConnection,
	  lngfldBatchProductID As Long) As clsDsBatchProduct

		' Key lookup returning a data set. The filter is a fixed parameterised clause, so the ID
		' never enters the query text.
		Try
			' Create a dataAdapter and command
			Dim strQuery As String

			' This fixed clause holds the only parameter name the command defines, so it must stay
			' in step with the AddWithValue call.
			Dim strWhere As String = " WHERE [fldBatchProductID] = @fldBatchProductID"

			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]" _
			  & strWhere
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' A Long value makes AddWithValue type the parameter as bigint. The name must
				' equal the one in the WHERE clause.
				sqlCmd.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)
				Using sqlDa As New SqlDataAdapter(sqlCmd)
					' Created per call, so one caller's result never shares rows with another's.
					Dim dsData As New clsDsBatchProduct
					' Create the data adapter and fill the data set.
					' Specifying a TableName prevents reopening
					' The same table over again if this function is called twice.
					sqlDa.Fill(dsData, "BatchProduct")
					' An ID with no row gives an empty BatchProduct table, not Nothing.
					Return dsData
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataSet
	''' <summary>
	''' Returns a strongly typed DataSet for the BatchProduct table for the specified key(s).
	''' </summary>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection"></param>
	''' <param name="lngfldBatchProductID"></param>
	''' <returns>
	''' The raw data are returned in dataSet.Table(0).  The table is always called the table
	''' name (e.g. "BatchProduct").  Or, you may access the table by dataSet.Tables(0).  In
	''' this case, assuming you are only returning one table, the index is always zero.
	''' </returns>
	''' <remarks>
	''' This method NEVER opens or closes the connection.
	''' </remarks>
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection,
	  lngfldBatchProductID As Long) As clsDsBatchProduct

		' Key lookup returning a data set, sorted by the validated sort list.
		Try
			' Create a dataAdapter and command
			Dim strQuery As String

			Dim strWhere As String = " WHERE [fldBatchProductID] = @fldBatchProductID"

			' The ORDER BY must follow the WHERE, so the sort list is appended last.
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]" _
			  & strWhere & " ORDER BY " & ValidOrderBy(strOrderBy)
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' Must match "@fldBatchProductID" in the WHERE clause, or the server reports an
				' undeclared variable.
				sqlCmd.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)
				Using sqlDa As New SqlDataAdapter(sqlCmd)
					Dim dsData As New clsDsBatchProduct
					' Create the data adapter and fill the data set.
					' Specifying a TableName prevents reopening
					' The same table over again if this function is called twice.
					sqlDa.Fill(dsData, "BatchProduct")
					Return dsData
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetDataSetSort
#End Region ' Get DataSet Methods


#Region "Get Record Methods"
	''' <summary>
	''' Returns a record as a DataSet with one table for the specified key.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="lngfldBatchProductID"></param>
	''' <returns></returns>
	''' <remarks>
	''' This method returns all columns of the record.
	''' This method NEVER opens or closes the connection.
	''' </remarks>
	Friend Overloads Shared Function GetRecord(scConnection As SqlConnection,
	  lngfldBatchProductID As Long) As clsDsBatchProduct

		' Runs the same query as GetDataSet by ID. Only the error message prefix differs, naming
		' GetRecord.
		Try
			' Create a dataAdapter and command
			Dim strQuery As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode]," &
			  " [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo]," &
			  " [fldBatchProductUsedBy] FROM [BatchProduct]" &
			  " WHERE [fldBatchProductID] = @fldBatchProductID"
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' The ID travels as a bigint parameter, never as query text.
				sqlCmd.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)
				Using sqlDa As New SqlDataAdapter(sqlCmd)
					Dim dsData As New clsDsBatchProduct
					' No matching row leaves the BatchProduct table empty, and the data set is
					' still returned.
					sqlDa.Fill(dsData, "BatchProduct")
					Return dsData
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' No cause is suggested here. The prefix names GetRecord, the server's message follows
			' the colon, and the original exception is kept as InnerException.
			Throw New ApplicationException("clsDbBatchProduct.GetRecord: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetRecord
	''' <summary>
	''' Returns the records that match all of the passed parameters.  If no records are found,
	''' an empty set is returned.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="aspParams"></param>
	''' <returns></returns>
	''' <remarks>
	''' <para>This method returns all columns of the record.</para>
	''' <para>This method NEVER opens or closes the connection.</para>
	''' </remarks>
	Friend Overloads Shared Function GetRecord(scConnection As SqlConnection,
	  ParamArray aspParams As SqlParameter()) As clsDsBatchProduct

		' Despite the name, this can return many rows: every row matching all the parameters. With
		' no parameters it returns the whole table. Each "@col" becomes "[col] = @col", joined
		' with AND, and any value, strings included, is compared with '='.
		Try
			' Create a dataAdapter and command
			' This strQuery will hold the query.  The whereClause is a string
			' which is used to hold the parameters.  In this case, we want
			' all parameters to match.
			Dim strQuery As String
			' The whereClause will hold the WHERE part of the SQL.
			Dim listWhere As New List(Of String)

			' General format:
			' "SELECT col1, col2, ... coln FROM TableName WHERE col1 = @col1 AND col2 = @col2 ... AND coln = @coln"

			' Here is where we build the SQL.
			strQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]," &
			  " [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

			' Compute the where parts.  Is simply a list of the passed parameters
			' Therefore, just loop through the passed array of parameters and add them.
			' If the parameter is not preceded by the '@' symbol, throw an error
			For Each sqlParam As SqlParameter In aspParams
				' Throw error if it is not
				If Not sqlParam.ParameterName.StartsWith("@") Then Throw _
				  New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				' This is of the form "field = @field".  This matches the parameter name.
				listWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
			Next ' For Each sqlParam As SqlParameter In aspParams
			' Add the WHERE part the SQL query string.
			If listWhere.Count > 0 Then strQuery &= " WHERE " & Join(listWhere.ToArray, " AND ")

			' Parameters are attached unchanged, so new instances are needed for each call.
			Using sqlCmd As New SqlCommand(strQuery, scConnection)
				' Set the time out of the command in case processing takes a long time
				sqlCmd.CommandTimeout = 30
				' We must set the parameter array before we can use it.
				sqlCmd.Parameters.AddRange(aspParams)
				' Create the data adapter and fill the data set.
				Using daData As New SqlDataAdapter(sqlCmd)
					' The table is filled under the name "BatchProduct".
					Dim dsData As New clsDsBatchProduct
					' Rows fill the "BatchProduct" table of a data set created for this call. When
					' nothing matches, that table is empty.
					daData.Fill(dsData, "BatchProduct")
					Return dsData
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			' Throw without logging.
			Throw
		Catch exc As Exception
			' The main reason for this error is that the user has passed a string
			' to search for or some other kind of data that is not valid for a
			' column or improper SQL syntax.
			' NOTE!  If this is the case, throw the error as the default message
			' is useless.
			Throw New ApplicationException("clsDbBatchProduct.GetRecord: Error retrieving data from table " &
			 """BatchProduct"": " & exc.Message, exc)
		End Try

	End Function ' GetRecord
#End Region ' Get Record Methods


#Region "Order By Check"
	' A sort list: column names, optionally bracketed or qualified, each with an optional direction.
	Private Shared ReadOnly regexBatchProductOrderBy As New Regex(
	  "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$",
	  RegexOptions.IgnoreCase)

	''' <summary>
	''' Returns the sort list unchanged if it holds only column names and sort directions.
	''' </summary>
	Private Shared Function ValidOrderBy(strOrderBy As String) As String
		' Nothing is rejected before the pattern is tried. An empty or blank sort list also fails,
		' because the pattern needs at least one name, so every Sort overload requires a real sort
		' list. Example: "fldBatchID DESC, [BatchProduct].[fldProductCode]" passes. "2 DESC" also
		' passes, because \w matches digits, and the server then sorts by column position.
		' "LEN(fldBatchID)" and "fldBatchID COLLATE x" both fail. The match ignores case, so "asc"
		' is accepted.
		If strOrderBy Is Nothing OrElse Not regexBatchProductOrderBy.IsMatch(strOrderBy) Then Throw _
		  New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		' The sort list goes into the query text exactly as given. A name that fits the pattern
		' but is not a column passes here and fails only when the server runs the query.
		Return strOrderBy
	End Function ' ValidOrderBy
#End Region ' Order By Check

End Class ' clsDbBatchProduct
