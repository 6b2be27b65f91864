Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchDetails

#Region "Get Data"

	''' <summary>
	''' Retrieves a record from table "BatchDetails".
	''' </summary>
	''' <param name="aspParams">
	''' Array of SqlParameter objects specifying the parameters and values to be
	''' used to filter the records to be retrieved from this table. If the array is
	''' empty, all records will be returned. The parameter names must match the column
	''' names.
	''' </param>
	''' <returns>
	''' A clsDsBatchDetails dataset instance containing the retrieved records.
	''' </returns>
	''' <remarks>
	''' If multiple parameters are passed in, the WHERE clause conditions will be concatenated
	''' using "AND" operator and all comparisons will be for equality. The parameter values
	''' and column values must match exactly to return records.
	''' </remarks>
	Friend Shared Function GetRecord(
	 ByVal ParamArray aspParams As SqlParameter()) As clsDsBatchDetails

		' Any failure, including the name check below, reaches the caller as an
		' ApplicationException that names this method and carries the original exception as
		' InnerException. Only a thread abort passes through unwrapped.
		Try

			' Each parameter adds one condition, and the conditions are joined with AND. With no
			' parameters the list stays empty, no WHERE is added, and every row in the table is
			' returned.
			Dim astrSqlWhere As New List(Of String)
			Dim strSqlCmd As String
			' Fill maps these columns to the typed table by name. A renamed or added column must
			' change here and in the identical select list of every other method in this class.
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			For Each param As SqlParameter In aspParams
				' The parameter name is both the SQL placeholder and, once "@" is stripped, the
				' column name. A name without "@" cannot do both jobs. This exception is caught by
				' the handler below, so it arrives wrapped inside a second ApplicationException.
				If Not param.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				End If
				' For example, "@fldKillNumber" yields "[fldKillNumber] = @fldKillNumber". Trim
				' strips "@" from both ends of the name. A DBNull value matches no rows under SQL
				' Server's default ANSI_NULLS setting, because "=" against NULL is never true.
				astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
				 "] = " & param.ParameterName)
			Next
			If astrSqlWhere.Count > 0 Then
				' With two filters the command becomes "... FROM [BatchDetails] WHERE [fldBatchID]
				' = @fldBatchID AND [fldSizeID] = @fldSizeID".
				strSqlCmd &= " WHERE " & Join(astrSqlWhere.ToArray, " AND ")
			End If

			' Create a connection
			Using scnData As New SqlConnection(Connection.PcsConnectionString)
				' This method opens its own connection from Connection.PcsConnectionString, unlike
				' the overloads that take a SqlConnection. The Using block closes it even when
				' Fill throws.
				scnData.Open()

				' Set up the command object used to create the DataAdapter
				Using scmData As New SqlCommand(strSqlCmd, scnData)
					' The timeout is in seconds. A longer query raises a SqlException, which the
					' caller receives wrapped like any other failure.
					scmData.CommandTimeout = 30
					' A SqlParameter can belong to only one parameter collection at a time.
					' Callers must build new parameter objects for each call rather than reuse
					' ones already passed here.
					scmData.Parameters.AddRange(aspParams)

					' Create the DataAdapter & DataSet
					Using sdaData As New SqlDataAdapter(scmData)

						' Fill the DataSet.
						GetRecord = New clsDsBatchDetails()
						' Rows go into the data set's table named "BatchDetails". If the data set
						' has no table by that name, Fill adds an untyped one instead.
						sdaData.Fill(GetRecord, "BatchDetails")

					End Using
				End Using
				scnData.Close()
			End Using

		Catch Tex As Threading.ThreadAbortException
			' The abort is rethrown as is so it is not disguised as an ApplicationException. The
			' runtime re-raises it at the end of any handler in any case.
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetRecord: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetRecord

	''' <summary>
	''' Retrieves a record from table "BatchDetails".
	''' </summary>
	''' <param name="aspParams">
	''' Array of SqlParameter objects specifying the parameters and values to be
	''' used to filter the records to be retrieved from this table. If the array is
	''' empty, all records will be returned. The parameter names must match the column
	''' names.
	''' </param>
	''' <returns>
	''' A clsDsBatchDetails dataset instance containing the retrieved records.
	''' </returns>
	''' <remarks>
	''' If multiple parameters are passed in, the WHERE clause conditions will be concatenated
	''' using "AND" operator. String values are compared using LIKE; all other
	''' comparisons are for equality.
	''' </remarks>
	Friend Shared Function GetRecordLike(
	 ByVal ParamArray aspParams As SqlParameter()) As clsDsBatchDetails

		' Connection handling and error wrapping are the same as in GetRecord. Only the comparison
		' chosen for each parameter differs.
		Try

			Dim astrSqlWhere As New List(Of String)
			Dim strSqlCmd As String
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				End If
				' The choice follows the runtime type of Value, not SqlDbType. A String gets LIKE;
				' anything else, including Nothing and DBNull, gets "=". LIKE applies only
				' wildcards the caller puts in the value: "C%" matches values starting with C,
				' while a value with no wildcard must match the whole column value.
				If TypeOf param.Value Is String Then
					astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
					 "] LIKE " & param.ParameterName)
				Else
					astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
					 "] = " & param.ParameterName)
				End If
			Next
			If astrSqlWhere.Count > 0 Then
				strSqlCmd &= " WHERE " & Join(astrSqlWhere.ToArray, " AND ")
			End If

			' Create a connection
			Using scnData As New SqlConnection(Connection.PcsConnectionString)
				' This method opens its own connection, as GetRecord does.
				scnData.Open()

				' Set up the command object used to create the DataAdapter
				Using scmData As New SqlCommand(strSqlCmd, scnData)
					scmData.CommandTimeout = 30
					' These must be new parameter objects, for the same reason as in GetRecord.
					scmData.Parameters.AddRange(aspParams)

					' Create the DataAdapter & DataSet
					Using sdaData As New SqlDataAdapter(scmData)

						' Fill the DataSet.
						GetRecordLike = New clsDsBatchDetails()
						sdaData.Fill(GetRecordLike, "BatchDetails")

					End Using
				End Using
				scnData.Close()
			End Using

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetRecord: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetRecordLike 

	''' <summary>
	''' Retrieves a DataRow instance from table "BatchDetails".
	''' </summary>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails.clsDrBatchDetails instance referencing the retrieved record.
	''' </returns>
	''' <remarks>
	''' This method is different from others in that Nothing is returned when the result
	''' set is empty.
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) _
	 As clsDrBatchDetails

		' This is assigned first so that every path not reaching the Return below yields Nothing,
		' which callers take as "no record".
		GetDataRow = Nothing
		Try

			' Initialize the SqlCommand
			Dim strSqlCmd As String
			' There is no WHERE and no ORDER BY. The whole table is read, and the row returned is
			' whichever one the server sends first.
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				' The caller's connection may be open or closed. Fill opens a closed connection
				' and closes it again afterwards, and leaves an open one open.
				scmData.CommandTimeout = 30

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					Using dtData As New clsDtBatchDetails()

						' Load the row
						sdaData.Fill(dtData)
						' Only the first row is returned; any further rows loaded are dropped.
						If dtData.Rows.Count > 0 Then
							Return dtData.Rows(0)
						End If

					End Using ' dtData
				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataRow

	''' <summary>
	''' Retrieves a DataRow instance from table "BatchDetails".
	''' </summary>
	''' <param name="aspParams">
	''' Array of SqlParameter objects specifying the parameters and values to be
	''' used to filter the records to be retrieved from this table. If the array is
	''' empty, all records will be returned. The parameter names must match the column
	''' names.
	''' </param>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails.clsDrBatchDetails instance referencing the retrieved record.
	''' </returns>
	''' <remarks>
	''' This method is different from others in that Nothing is returned when the result
	''' set is empty.
	''' If multiple parameters are passed in, the WHERE clause conditions will be concatenated
	''' using "AND" operator and all comparisons will be for equality. The parameter values
	''' and column values must match exactly to return records.
	''' </remarks>
	Friend Shared Function GetDataRow(
	 ByVal scConnection As SqlConnection,
	 ByVal ParamArray aspParams As SqlParameter()) _
	 As clsDrBatchDetails

		' The result stays Nothing unless a matching row is found.
		GetDataRow = Nothing
		Try

			Dim astrSqlWhere As New List(Of String)
			Dim strSqlCmd As String
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			For Each param As SqlParameter In aspParams
				' The "@" rule and the column mapping are the same as in GetRecord.
				If Not param.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				End If
				astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
				 "] = " & param.ParameterName)
			Next
			If astrSqlWhere.Count > 0 Then
				strSqlCmd &= " WHERE " & Join(astrSqlWhere.ToArray, " AND ")
			End If

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				scmData.CommandTimeout = 30
				' Passed parameters join this command's collection and cannot be added to another
				' command afterwards.
				scmData.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					Using dtData As New clsDtBatchDetails()

						' Load the row
						sdaData.Fill(dtData)
						' When the filter matches several rows, which one comes first is not
						' defined, because the query has no ORDER BY.
						If dtData.Rows.Count > 0 Then
							Return dtData.Rows(0)
						End If

					End Using ' dtData
				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataRow

	''' <summary>
	''' Retrieves a DataRow instance from table "BatchDetails".
	''' </summary>
	''' <param name="aspParams">
	''' Array of SqlParameter objects specifying the parameters and values to be
	''' used to filter the records to be retrieved from this table. If the array is
	''' empty, all records will be returned. The parameter names must match the column
	''' names.
	''' </param>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails.clsDrBatchDetails instance referencing the retrieved record.
	''' </returns>
	''' <remarks>
	''' This method is different from others in that Nothing is returned when the result
	''' set is empty.
	''' If multiple parameters are passed in, the WHERE clause conditions will be concatenated
	''' using "AND" operator. If the parameter value is a string, the parameter is assumed
	''' to contain a wildcard and the comparison uses LIKE; all other comparisons are
	''' for equality.
	''' </remarks>
	Friend Shared Function GetDataRowLike(
	 ByVal scConnection As SqlConnection,
	 ByVal ParamArray aspParams As SqlParameter()) _
	 As clsDrBatchDetails

		' The result stays Nothing unless a matching row is found.
		GetDataRowLike = Nothing
		Try

			Dim astrSqlWhere As New List(Of String)
			Dim strSqlCmd As String
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				End If
				' This uses the same rule as GetRecordLike: String values compare with LIKE, all
				' others with "=".
				If TypeOf param.Value Is String Then
					astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
					 "] LIKE " & param.ParameterName)
				Else
					astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
					 "] = " & param.ParameterName)
				End If
			Next
			If astrSqlWhere.Count > 0 Then
				strSqlCmd &= " WHERE " & Join(astrSqlWhere.ToArray, " AND ")
			End If

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				scmData.CommandTimeout = 30
				scmData.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					Using dtData As New clsDtBatchDetails()

						' Load the row
						sdaData.Fill(dtData)
						' LIKE filters often match several rows. Only the first one loaded is
						' returned, in whatever order the server sends them.
						If dtData.Rows.Count > 0 Then
							Return dtData.Rows(0)
						End If

					End Using ' dtData
				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataRowLike

	''' <summary>
	''' Retrieves a DataRow instance from table "BatchDetails".
	''' </summary>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <param name="lngfldBatchDetailsID">
	''' An Int64 containing a value of the record to be retrieved.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails.clsDrBatchDetails instance referencing the retrieved record.
	''' </returns>
	''' <remarks>
	''' This method is different from others in that Nothing is returned when the result
	''' set is empty.
	''' </remarks>
	Friend Shared Function GetDataRow(
	 ByVal scConnection As SqlConnection,
	 ByVal lngfldBatchDetailsID As Int64) _
	 As clsDrBatchDetails

		' The result stays Nothing when no row has this ID.
		GetDataRow = Nothing
		Try

			' Initialize the SqlCommand
			Dim strSqlCmd As String
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				scmData.CommandTimeout = 30
				' The name must stay identical to the placeholder in the WHERE clause above.
				' AddWithValue infers the SQL type from the Int64 argument, so the value is sent
				' as bigint.
				scmData.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					Using dtData As New clsDtBatchDetails()

						' Load the row
						sdaData.Fill(dtData)
						' If several rows shared this ID, only the first would be returned.
						If dtData.Rows.Count > 0 Then
							Return dtData.Rows(0)
						End If

					End Using ' dtData
				End Using
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataRow

	''' <summary>
	''' Retrieves a DataTable from table "BatchDetails".
	''' </summary>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails datatable containing the retrieved records.
	''' </returns>
	''' <remarks>
	''' The calling method must call Dispose() on the returned object to dispose of the DataTable
	''' automatically created within this method to hold the retrieved records. 
	''' </remarks>
	Friend Shared Function GetDataTable(
	 ByVal scConnection As SqlConnection) _
	 As clsDtBatchDetails

		Try

			' Initialize the SqlCommand
			Dim strSqlCmd As String
			' The whole table is read with no filter and no order, so the result grows with the
			' table.
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				' The caller's connection may be open or closed; Fill restores whichever state it
				' found.
				scmData.CommandTimeout = 30

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					' The table is not disposed here. Ownership passes to the caller, as the
					' remarks require.
					GetDataTable = New clsDtBatchDetails()

					' Fill the DataSet.
					sdaData.Fill(GetDataTable)

				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataTable

	''' <summary>
	''' Retrieves a DataTable from table "BatchDetails".
	''' </summary>
	''' <param name="strOrderBy">
	''' String containing the ORDER BY clause to be specified in the retrieval of records
	''' from this table.
	''' </param>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails datatable containing the retrieved records.
	''' </returns>
	''' <remarks>
	''' ORDER BY is SQL grammar specific. The calling method must call 
	''' Dispose() on the returned object to dispose of the DataTable automatically created within 
	''' this method to hold the retrieved records. 
	''' </remarks>
	Friend Shared Function GetDataTableSort(
	 ByVal strOrderBy As String,
	 ByVal scConnection As SqlConnection) _
	 As clsDtBatchDetails

		Try

			' Initialize the SqlCommand
			Dim strSqlCmd As String
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]" & _
			 " ORDER BY " & OrderByTerm(strOrderBy)

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				scmData.CommandTimeout = 30

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					' The caller owns the returned table.
					GetDataTableSort = New clsDtBatchDetails()

					' Fill the DataSet.
					sdaData.Fill(GetDataTableSort)

				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataTableSort

	''' <summary>
	''' Retrieves a DataTable from table "BatchDetails".
	''' </summary>
	''' <param name="aspParams">
	''' Array of SqlParameter objects specifying the parameters and values to be
	''' used to filter the records to be retrieved from this table. If the array is
	''' empty, all records will be returned. The parameter names must match the column
	''' names.
	''' </param>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails datatable containing the retrieved records.
	''' </returns>
	''' <remarks>
	''' The caller must call Dispose() on the returned object to dispose of the DataTable 
	''' automatically created within this method to hold the retrieved records.
	''' If multiple parameters are passed in, the WHERE clause conditions will be concatenated
	''' using "AND" operator and all comparisons will be for equality. The parameter values
	''' and column values must match exactly to return records.
	''' </remarks>
	Friend Shared Function GetDataTable(
	 ByVal scConnection As SqlConnection,
	 ByVal ParamArray aspParams As SqlParameter()) _
	 As clsDtBatchDetails

		Try

			' With no parameters no WHERE is added, and this behaves like the unfiltered
			' GetDataTable.
			Dim astrSqlWhere As New List(Of String)
			Dim strSqlCmd As String
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				End If
				' "@fldBatchID" yields "[fldBatchID] = @fldBatchID". The "@" check above keeps
				' name and placeholder consistent.
				astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
				 "] = " & param.ParameterName)
			Next
			If astrSqlWhere.Count > 0 Then
				strSqlCmd &= " WHERE " & Join(astrSqlWhere.ToArray, " AND ")
			End If

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				scmData.CommandTimeout = 30
				' These must be new parameter objects for each call, as in GetRecord.
				scmData.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					' The caller owns and disposes the returned table.
					GetDataTable = New clsDtBatchDetails()

					' Fill the DataSet.
					sdaData.Fill(GetDataTable)

				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataTable

	''' <summary>
	''' Retrieves a DataTable from table "BatchDetails".
	''' </summary>
	''' <param name="strOrderBy">
	''' String containing the ORDER BY clause to be specified in the retrieval of records
	''' from this table.
	''' </param>
	''' <param name="aspParams">
	''' Array of SqlParameter objects specifying the parameters and values to be
	''' used to filter the records to be retrieved from this table. If the array is
	''' empty, all records will be returned. The parameter names must match the column
	''' names.
	''' </param>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails datatable containing the retrieved records.
	''' </returns>
	''' <remarks>
	''' ORDER BY and WHERE are SQL grammar specific. WHERE clause conditions will be concatenated
	''' using "AND" operator and all comparisons will be for equality. The parameter values
	''' and column values must match exactly to return records. The calling method must call 
	''' Dispose() on the returned object to dispose of the DataTable automatically created within 
	''' this method to hold the retrieved records. 
	''' </remarks>
	Friend Shared Function GetDataTableSort(
	 ByVal strOrderBy As String,
	 ByVal scConnection As SqlConnection,
	 ByVal ParamArray aspParams As SqlParameter()) _
	 As clsDtBatchDetails

		Try

			Dim astrSqlWhere As New List(Of String)
			Dim strSqlCmd As String
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				End If
				astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
				 "] = " & param.ParameterName)
			Next
			If astrSqlWhere.Count > 0 Then
				strSqlCmd &= " WHERE " & Join(astrSqlWhere.ToArray, " AND ")
			End If

			' ORDER BY must follow the WHERE clause, so this append has to stay after the filter
			' is built. With one filter the command ends in "... WHERE [fldBatchID] = @fldBatchID
			' ORDER BY [fldKillNumber]".
			strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				scmData.CommandTimeout = 30
				' These must be new parameter objects for each call, as in GetRecord.
				scmData.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					GetDataTableSort = New clsDtBatchDetails()

					' Fill the DataSet.
					sdaData.Fill(GetDataTableSort)

				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataTableSort

	''' <summary>
	''' Retrieves a DataTable containing a complete BatchDetails table using
	''' a LIKE comparison for column values of type "String." This is useful
	''' for implementing auto-complete functionality. If multiple parameters are passed in, 
	''' the WHERE clause conditions will be concatenated
	''' using "AND" operator; all other comparisons will be for equality.
	''' </summary>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <param name="aspParams">
	''' Array of SqlParameter objects specifying the parameters and values to be
	''' used to filter the records to be retrieved from this table. If the array is
	''' empty, all records will be returned. The parameter names must match the column
	''' names.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails datatable containing the retrieved records.
	''' </returns>
	''' <remarks>
	''' WHERE clause conditions will be concatenated with an "AND". The caller must
	''' call Dispose() on the returned object to dispose of the DataTable 
	''' automatically created within this method to hold the retrieved records.
	''' </remarks>
	Friend Shared Function GetDataTableLike(
	 ByVal scConnection As SqlConnection,
	 ByVal ParamArray aspParams As SqlParameter()) _
	 As clsDtBatchDetails

		Try

			Dim astrSqlWhere As New List(Of String)
			Dim strSqlCmd As String
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				End If
				' For auto-complete the caller supplies the wildcard, for example typing "12" and
				' passing "12%". Without it, only whole-value matches are returned.
				If TypeOf param.Value Is String Then
					astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
					 "] LIKE " & param.ParameterName)
				Else
					astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
					 "] = " & param.ParameterName)
				End If
			Next
			If astrSqlWhere.Count > 0 Then
				strSqlCmd &= " WHERE " & Join(astrSqlWhere.ToArray, " AND ")
			End If

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				scmData.CommandTimeout = 30
				' These must be new parameter objects for each call, as in GetRecord.
				scmData.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					' The caller owns and disposes the returned table.
					GetDataTableLike = New clsDtBatchDetails()

					' Fill the DataSet.
					sdaData.Fill(GetDataTableLike)

				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataTableLike


	''' <summary>
	''' Retrieves a DataTable containing a complete BatchDetails table using
	''' a LIKE comparison for column values of type "String." This is useful
	''' for implementing auto-complete functionality.
	''' </summary>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <param name="strOrderBy">
	''' String containing the ORDER BY clause to be specified in the retrieval of records
	''' from this table.
	''' </param>
	''' <param name="aspParams">
	''' Array of SqlParameter objects specifying the parameters and values to be
	''' used to filter the records to be retrieved from this table. If the array is
	''' empty, all records will be returned. The parameter names must match the column
	''' names.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails datatable containing the retrieved records.
	''' </returns>
	''' <remarks>
	''' WHERE clause conditions will be concatenated with an "AND". The caller must
	''' call Dispose() on the returned object to dispose of the DataTable 
	''' automatically created within this method to hold the retrieved records.
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort(
	 ByVal strOrderBy As String,
	 ByVal scConnection As SqlConnection,
	 ByVal ParamArray aspParams As SqlParameter()) _
	 As clsDtBatchDetails

		Try

			Dim astrSqlWhere As New List(Of String)
			Dim strSqlCmd As String
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails]"

			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				End If
				' This uses the same LIKE-or-equality rule as GetDataTableLike, chosen by the
				' runtime type of each Value.
				If TypeOf param.Value Is String Then
					astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
					 "] LIKE " & param.ParameterName)
				Else
					astrSqlWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & _
					 "] = " & param.ParameterName)
				End If
			Next
			If astrSqlWhere.Count > 0 Then
				strSqlCmd &= " WHERE " & Join(astrSqlWhere.ToArray, " AND ")
			End If

			strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				scmData.CommandTimeout = 30
				' These must be new parameter objects for each call, as in GetRecord.
				scmData.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					GetDataTableLikeSort = New clsDtBatchDetails()

					' Fill the DataSet.
					sdaData.Fill(GetDataTableLikeSort)

				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataTableLikeSort

	''' <summary>
	''' Retrieves a DataTable from table "BatchDetails".
	''' </summary>
	''' <param name="scConnection">
	''' A SqlConnection object to be used for retrieving records from this table.
	''' </param>
	''' <param name="lngfldBatchDetailsID">
	''' An Int64 containing a value of the record to be retrieved.
	''' </param>
	''' <returns>
	''' A clsDtBatchDetails datatable containing the retrieved record(s).
	''' </returns>
	''' <remarks>
	''' There will be at most one record returned by the DataTable.
	''' The calling method must call Dispose() on the returned object to dispose of the DataTable
	''' automatically created within this method to hold the retrieved records. 
	''' </remarks>
	Friend Shared Function GetDataTable(
	 ByVal scConnection As SqlConnection,
	 ByVal lngfldBatchDetailsID As Int64) _
	 As clsDtBatchDetails

		Try

			' Initialize the SqlCommand
			Dim strSqlCmd As String
			' The WHERE placeholder must match the name given to AddWithValue below.
			strSqlCmd = "SELECT [fldBatchDetailsID], " & _
			 "[fldBatchDetailsDate], " & _
			 "[fldKillNumber], " & _
			 "[fldSizeID], " & _
			 "[fldBatchDetailsWeight], " & _
			 "[fldBatchID], " & _
			 "[fldBatchDetailsPrice], " & _
			 "[fldBatchDetailsKillFee], " & _
			 "[fldBatchDetailsBoningFee], " & _
			 "[fldBatchDetailsHideRabate], " & _
			 "[fldBatchDetailsOffalCharge], " & _
			 "[BatchDetailsStatus], " & _
			 "[BatchDetailsHotWgt] " & _
			 "FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

			' Set up the command object used to create the DataAdapter
			Using scmData As New SqlCommand(strSqlCmd, scConnection)
				scmData.CommandTimeout = 30
				' The value is sent as bigint, inferred from the Int64 argument.
				scmData.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

				' Create the DataAdapter & DataSet
				Using sdaData As New SqlDataAdapter(scmData)
					' When no row has this ID, the caller receives an empty table rather than
					' Nothing, unlike the GetDataRow overloads.
					GetDataTable = New clsDtBatchDetails()

					' Fill the DataTable.
					sdaData.Fill(GetDataTable)

				End Using ' sdaData
			End Using ' scmData

		Catch Tex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " + ex.Message, ex)
		End Try

	End Function ' GetDataTable

#End Region

End Class ' clsDbBatchDetails
