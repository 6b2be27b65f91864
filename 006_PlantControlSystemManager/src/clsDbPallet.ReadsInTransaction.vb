Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbPallet

#Region "Private methods - CheckOrderBy"
	''' <summary>
	''' Make sure that an ORDER BY condition holds only column names, sort directions and separators.
	''' </summary>
	''' <param name="strOrderBy">A Sql ORDER BY condition without the ORDER BY keywords</param>
	''' <returns>The unchanged <paramref name="strOrderBy"/></returns>
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' The ORDER BY text is joined straight into the SQL, so only a comma-separated list of
		' column names, each optionally followed by ASC or DESC, gets through. "fldPalletDateTime
		' DESC, [fldPalletID]" passes, and "LEN(fldPalletNote)" fails on the parentheses. Nothing
		' skips the check, and it and an empty text give a term that leaves the rows unsorted.
		If (strOrderBy IsNot Nothing) AndAlso (Regex.IsMatch(strOrderBy, SortListOrBlankPattern) = False) Then
			' Callers build their SQL inside their own Try block, so this exception reaches their
			' caller wrapped in a second ApplicationException, with this one as the inner
			' exception.
			Throw New ApplicationException("Invalid ORDER BY condition: " & strOrderBy)
		End If
		Return OrderByTerm(strOrderBy)
	End Function
#End Region

#Region "Public methods - GetDataRow"
	''' <summary>
	''' Get the first record in the table defined by <paramref name="scConnection"/> and
	''' <paramref name="stTransaction"/> based on the fields in the <paramref name="aspParams"/> array.
	''' </summary>
	''' <param name="scConnection">An <see cref="SqlConnection"/> object to the database</param>
	''' <param name="stTransaction">A <see cref="SqlTransaction"/> object to connect with</param>
	''' <param name="aspParams">An array of <see cref="SqlParameter"/> objects containing fields used in the query</param>
	''' <returns>clsDrPallet</returns>
	''' <remarks>A simple list comparison is based on all the fields in the <paramref name="aspParams"/> array.</remarks>
        Friend Shared Overloads Function GetDataRow( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDrPallet

		' This stays Nothing when no row matches, and Nothing is what the caller gets back in that
		' case.
		Dim drData As clsDrPallet = Nothing
		Try
			'// Build the SQL with any supplied parameters
			Dim lstrSQL As String
			Dim lspParam As SqlParameter
			Dim pstrConjunction As New List(Of String)

			'// Start the basic SQL statement
                lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
			'// Append parameters to the SQL query
			For Each lspParam In aspParams
				' The parameter name without its '@' is used as the column name, so each parameter
				' must be named after a column of [Pallet], for example "@fldPalletState".
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				' Trim removes every leading and trailing '@'. With @fldPalletState and @BrandID
				' the query gets " WHERE [fldPalletState] = @fldPalletState AND [BrandID] =
				' @BrandID". Under default ANSI_NULLS settings, a parameter whose value is DBNull
				' makes a condition that matches no rows.
				pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
			Next
			'// Append the conditions if required
			If (pstrConjunction.Count > 0) Then lstrSQL &= " WHERE " & String.Join(" AND ", pstrConjunction.ToArray)

			' The caller's SqlParameter objects are added to this command below. A SqlParameter
			' can belong to only one parameter collection, so each call needs its own parameter
			' objects.
			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				' The timeout is in seconds. A query that runs longer fails and reaches the caller
				' as an ApplicationException from the catch below.
				lcmCommand.CommandTimeout = 30
				'// Add the parameters
				lcmCommand.Parameters.AddRange(aspParams)

				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
                    Using dtPallet As New clsDbPallet.clsDtPallet
						ldaAdapter.Fill(dtPallet)
						' Only the first row is kept. Without an ORDER BY the database does not
						' fix which matching row comes first. The cast needs clsDtPallet to create
						' clsDrPallet rows.
						If (dtPallet.Rows.Count > 0) Then drData = CType(dtPallet.Rows(0), clsDrPallet)
					End Using
				End Using
			End Using
		Catch ex As ThreadAbortException
			' The abort is rethrown unchanged so it keeps its type and is not wrapped as a data
			' error below.
			Throw
		Catch ex As Exception
			' Every other failure, including the '@' check above, is wrapped with the original
			' exception as the inner exception.
			Throw New ApplicationException("clsDbPallet.GetDataRow: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return drData

	End Function

        Friend Shared Overloads Function GetDataRowLike( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDrPallet

		Dim drData As clsDrPallet = Nothing
		Try
			'// Build the SQL with any supplied parameters
			Dim lstrSQL As String
			Dim lspParam As SqlParameter
			Dim pstrConjunction As New List(Of String)

			'// Start the basic SQL statement
                lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
			'// Append parameters to the SQL query
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				' The runtime type of Value decides between LIKE and =, not the parameter's
				' SqlDbType or the column's type. Numbers, dates and DBNull use =.
				If (TypeOf (lspParam.Value) Is String) Then
					pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
				Else
					pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
				End If
			Next
			'// Append the conditions if required
			If (pstrConjunction.Count > 0) Then lstrSQL &= " WHERE " & String.Join(" AND ", pstrConjunction.ToArray)

			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				'// Add the parameters
				lcmCommand.Parameters.AddRange(aspParams)

				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
                    Using dtPallet As New clsDbPallet.clsDtPallet
						ldaAdapter.Fill(dtPallet)
						If (dtPallet.Rows.Count > 0) Then drData = CType(dtPallet.Rows(0), clsDrPallet)
					End Using
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataRow: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return drData

	End Function


	''' <summary>
	''' Get a single record in the table defined by <paramref name="scConnection"/> and
	''' <paramref name="stTransaction"/> for the specified primary keys.
	''' </summary>
	''' <param name="scConnection">An <see cref="SqlConnection"/> object to the database</param>
	''' <param name="stTransaction">A <see cref="SqlTransaction"/> object to connect with</param>
    ''' <param name="lngfldPalletID">Value to search the fldPalletID field for</param>
    ''' <returns>clsDrPallet</returns>
        Friend Shared Overloads Function GetDataRow( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
		 ByVal lngfldPalletID As Long) As clsDrPallet

		Dim drData As clsDrPallet = Nothing
		Try
			Dim lstrSQL As String
                lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"
			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long, so the value is sent as bigint.
				lcmCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
                    Using dtPallet As New clsDbPallet.clsDtPallet
						ldaAdapter.Fill(dtPallet)
						' Only the first row is returned, even when more than one row has this
						' fldPalletID.
						If (dtPallet.Rows.Count > 0) Then drData = CType(dtPallet.Rows(0), clsDrPallet)
					End Using
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataRow: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return drData

	End Function


#End Region

#Region "Public Methods - GetDataTable"

	''' <summary>
	''' Get a DataTable containing all the records in the table defined by <paramref name="scConnection"/> and
	''' <paramref name="stTransaction"/>.
	''' </summary>
	''' <param name="scConnection">An <see cref="SqlConnection"/> object to the database</param>
	''' <param name="stTransaction">A <see cref="SqlTransaction"/> object to connect with</param>
    ''' <returns>clsDtPallet</returns>
        Friend Shared Overloads Function GetDataTable( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction) As clsDtPallet

        Dim dtPallet As clsDtPallet
		Try
            ' There is no WHERE clause, so every row of [Pallet] is read into memory.
            Dim lstrSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dtPallet = New clsDbPallet.clsDtPallet
					' The adapter matches columns by name, so the SELECT list must keep the names
					' that clsDtPallet defines.
					ldaAdapter.Fill(dtPallet)
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dtPallet

	End Function

	''' <summary>
	''' Get a DataTable containing all the records in the table defined by <paramref name="scConnection"/> and
	''' <paramref name="stTransaction"/> sorted according to the <paramref name="strOrderBy"/> SQL string.
	''' </summary>
	''' <param name="strOrderBy">A Sql ORDER BY condition without the ORDER BY keywords. eg "Field1 ASC, Field2 DESC"</param>
	''' <param name="scConnection">An <see cref="SqlConnection"/> object to the database</param>
	''' <param name="stTransaction">A <see cref="SqlTransaction"/> object to connect with</param>
    ''' <returns>clsDtPallet</returns>
        Friend Shared Overloads Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDtPallet

        Dim dtPallet As clsDtPallet
		Try
            ' CheckOrderBy runs while the SQL string is built, so a rejected sort text throws
            ' before any command is created.
            Dim lstrSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] ORDER BY " & CheckOrderBy(strOrderBy)
			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dtPallet = New clsDbPallet.clsDtPallet
					ldaAdapter.Fill(dtPallet)
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dtPallet

	End Function

        ''' <summary>
        ''' This uses the same equality filter as the parameter form of GetDataRow but returns every
        ''' matching row. With no parameters there is no WHERE clause, and the whole table is read.
        ''' </summary>
        Friend Shared Overloads Function GetDataTable( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet

        Dim dtPallet As clsDtPallet
		Try
			'// Build the SQL with any supplied parameters
			Dim lstrSQL As String
			Dim lspParam As SqlParameter
			Dim pstrConjunction As New List(Of String)

			'// Start the basic SQL statement
            lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
			'// Append parameters to the SQL query
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
			Next
			'// Append the conditions if required
			If (pstrConjunction.Count > 0) Then lstrSQL &= " WHERE " & String.Join(" AND ", pstrConjunction.ToArray)

			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				'// Add the parameters
				lcmCommand.Parameters.AddRange(aspParams)

				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dtPallet = New clsDbPallet.clsDtPallet
					ldaAdapter.Fill(dtPallet)
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dtPallet

	End Function

        ''' <summary>
        ''' ORDER BY must follow the WHERE clause, so the sort is appended only after all the
        ''' conditions are in place.
        ''' </summary>
        Friend Shared Overloads Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet

        Dim dtPallet As clsDtPallet
		Try
			'// Build the SQL with any supplied parameters
			Dim lstrSQL As String
			Dim lspParam As SqlParameter
			Dim pstrConjunction As New List(Of String)

			'// Start the basic SQL statement
            lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
			'// Append parameters to the SQL query
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
			Next
			'// Append the conditions if required
			If (pstrConjunction.Count > 0) Then lstrSQL &= " WHERE " & String.Join(" AND ", pstrConjunction.ToArray)

			'// Add the ORDER BY statement
			lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				'// Add the parameters
				lcmCommand.Parameters.AddRange(aspParams)

				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dtPallet = New clsDbPallet.clsDtPallet
					ldaAdapter.Fill(dtPallet)
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dtPallet

	End Function


        ''' <summary>
        ''' LIKE is chosen for String values as in GetDataRowLike, and every matching row is
        ''' returned. No wildcards are added.
        ''' </summary>
        Friend Shared Overloads Function GetDataTableLike( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet

        Dim dtPallet As clsDtPallet
		Try
			'// Build the SQL with any supplied parameters
			Dim lstrSQL As String
			Dim lspParam As SqlParameter
			Dim pstrConjunction As New List(Of String)

			'// Start the basic SQL statement
            lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
			'// Append parameters to the SQL query
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				If (TypeOf (lspParam.Value) Is String) Then
					pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
				Else
					pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
				End If
			Next
			'// Append the conditions if required
			If (pstrConjunction.Count > 0) Then lstrSQL &= " WHERE " & String.Join(" AND ", pstrConjunction.ToArray)

			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				'// Add the parameters
				lcmCommand.Parameters.AddRange(aspParams)

				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dtPallet = New clsDbPallet.clsDtPallet
					ldaAdapter.Fill(dtPallet)
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dtPallet

	End Function

        ''' <summary>
        ''' This combines the LIKE filter of GetDataTableLike with a checked ORDER BY, which is
        ''' appended after the WHERE clause.
        ''' </summary>
        Friend Shared Overloads Function GetDataTableLikeSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet

        Dim dtPallet As clsDtPallet
		Try
			'// Build the SQL with any supplied parameters
			Dim lstrSQL As String
			Dim lspParam As SqlParameter
			Dim pstrConjunction As New List(Of String)

			'// Start the basic SQL statement
            lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
			'// Append parameters to the SQL query
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				If (TypeOf (lspParam.Value) Is String) Then
					pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
				Else
					pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
				End If
			Next
			'// Append the conditions if required
			If (pstrConjunction.Count > 0) Then lstrSQL &= " WHERE " & String.Join(" AND ", pstrConjunction.ToArray)

			'// Add the ORDER BY statement
			lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				'// Add the parameters
				lcmCommand.Parameters.AddRange(aspParams)

				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dtPallet = New clsDbPallet.clsDtPallet
					ldaAdapter.Fill(dtPallet)
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dtPallet

	End Function

	''' <summary>
	''' Get a DataTable containing a single record in the table defined by <paramref name="scConnection"/> and
	''' <paramref name="stTransaction"/> for the specified primary key values.
	''' </summary>
	''' <param name="scConnection">An <see cref="SqlConnection"/> object to the database</param>
	''' <param name="stTransaction">A <see cref="SqlTransaction"/> object to connect with</param>
    ''' <param name="lngfldPalletID">Value to search the fldPalletID field for</param>
    ''' <returns>clsDtPallet</returns>
        Friend Shared Overloads Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldPalletID As Long) As clsDtPallet

        Dim dtPallet As clsDtPallet
		Try
			Dim lstrSQL As String
            lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"
			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				lcmCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dtPallet = New clsDbPallet.clsDtPallet
					ldaAdapter.Fill(dtPallet)
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dtPallet

	End Function

	''' <summary>
	''' Get a DataTable containing a single record in the table defined by <paramref name="scConnection"/> and
	''' <paramref name="stTransaction"/> for the specified primary key values sorted according to the
	''' <paramref name="strOrderBy"/> SQL string.
	''' </summary>
	''' <param name="strOrderBy">A Sql ORDER BY condition without the ORDER BY keywords. eg "Field1 ASC, Field2 DESC"</param>
	''' <param name="scConnection">An <see cref="SqlConnection"/> object to the database</param>
	''' <param name="stTransaction">A <see cref="SqlTransaction"/> object to connect with</param>
    ''' <param name="lngfldPalletID">Value to search the fldPalletID field for</param>
    ''' <returns>clsDtPallet</returns>
        Friend Shared Overloads Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal lngfldPalletID As Long) As clsDtPallet

        Dim dtPallet As clsDtPallet
		Try
			Dim lstrSQL As String
            lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"
			' The WHERE clause is already in the literal above, so the ORDER BY goes straight
			' after it.
			lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				lcmCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dtPallet = New clsDbPallet.clsDtPallet
					ldaAdapter.Fill(dtPallet)
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dtPallet

	End Function

#End Region

#Region "Public Methods - GetDataSet"

	''' <summary>
	''' Get a DataSet containing all the records in the table defined by <paramref name="scConnection"/> and
	''' <paramref name="stTransaction"/>.
	''' </summary>
	''' <param name="scConnection">An <see cref="SqlConnection"/> object to the database</param>
	''' <param name="stTransaction">A <see cref="SqlTransaction"/> object to connect with</param>
    ''' <returns>clsDsPallet</returns>
        Friend Shared Function GetDataSet( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction) As clsDsPallet

        Dim dsData As clsDsPallet
		Try
            Dim lstrSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dsData = New clsDsPallet
					' The rows go into the data set table named "Pallet". If clsDsPallet has no
					' table of that name, the adapter adds an untyped one under the default
					' MissingSchemaAction.
					ldaAdapter.Fill(dsData, "Pallet")
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function

	''' <summary>
	''' Get a DataSet containing all the records in the table defined by <paramref name="scConnection"/> and
	''' <paramref name="stTransaction"/> sorted according to the <paramref name="strOrderBy"/> SQL string.
	''' </summary>
	''' <param name="strOrderBy">A Sql ORDER BY condition without the ORDER BY keywords. eg "Field1 ASC, Field2 DESC"</param>
	''' <param name="scConnection">An <see cref="SqlConnection"/> object to the database</param>
	''' <param name="stTransaction">A <see cref="SqlTransaction"/> object to connect with</param>
    ''' <returns>clsDsPallet</returns>
        Friend Shared Function GetDataSetSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction) As clsDsPallet

        Dim dsData As clsDsPallet
		Try
            Dim lstrSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] ORDER BY " & CheckOrderBy(strOrderBy)
			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dsData = New clsDsPallet
					ldaAdapter.Fill(dsData, "Pallet")
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function

        ''' <summary>
        ''' This uses the same equality filter as the parameter form of GetDataTable, but the rows
        ''' come back in the "Pallet" table of a clsDsPallet.
        ''' </summary>
        Friend Shared Function GetDataSet( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDsPallet

        Dim dsData As clsDsPallet
		Try
			'// Build the SQL with any supplied parameters
			Dim lstrSQL As String
			Dim lspParam As SqlParameter
			Dim pstrConjunction As New List(Of String)

			'// Start the basic SQL statement
            lstrSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
			'// Append parameters to the SQL query
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				pstrConjunction.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
			Next
			'// Append the conditions if required
			If (pstrConjunction.Count > 0) Then lstrSQL &= " WHERE " & String.Join(" AND ", pstrConjunction.ToArray)

			Using lcmCommand As New SqlCommand(lstrSQL, _
			scConnection, _
			stTransaction)
				lcmCommand.CommandTimeout = 30
				'// Add the parameters
				lcmCommand.Parameters.AddRange(aspParams)

				' Fill a data table
				Using ldaAdapter As New SqlDataAdapter(lcmCommand)
					dsData = New clsDsPallet
					ldaAdapter.Fill(dsData, "Pallet")
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function


#End Region

End Class
