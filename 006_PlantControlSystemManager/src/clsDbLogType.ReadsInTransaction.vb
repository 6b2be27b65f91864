' Reads the LogType table through a connection and transaction that the caller supplies, and
' returns the result as a single typed row, a typed table or a typed data set. Each method builds
' one SELECT of the three LogType columns. It may add a WHERE clause built from SqlParameter names
' or a fixed ID filter, and the Sort variants add an ORDER BY term that first passes through
' CheckOrderBy. The command is bound to the given transaction and run through a SqlDataAdapter
' into a new typed container. Every failure other than a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception. The caller owns the
' transaction, and nothing here commits or rolls it back.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLogType

#Region " Public Methods "

    ''' <summary>
    ''' Returns the first row that Fill places in the table from an unfiltered read of LogType, or
    ''' Nothing when the table is empty. With no ORDER BY, the database decides which row comes
    ''' first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrLogType

        ' Stays Nothing unless at least one row comes back, so an empty table gives Nothing rather
        ' than an exception.
        Dim drReturn As clsDrLogType = Nothing

        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Load the data
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds. A query that runs longer fails with a SqlException, which the
                ' general handler below wraps.
                cmdToExecute.CommandTimeout = 30
                ' The command must carry stTransaction because SqlClient refuses to run a command
                ' on a connection with a pending local transaction unless the command uses that
                ' transaction. Running inside it also lets this read see rows the transaction has
                ' written but not yet committed.
                Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Using dtTable As New clsDtLogType
                        ' Fill adds one typed row per result row, and the typed table must produce
                        ' clsDrLogType rows for the DirectCast below to succeed.
                        apAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only index 0 is kept. The table that holds it is disposed when the
                            ' Using block ends.
                            drReturn = DirectCast(dtTable.Rows(0), clsDrLogType)
                        End If
                    End Using
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            ' A bare Throw keeps the ThreadAbortException and its stack trace unchanged, so the
            ' general handler below does not turn an abort into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other error, including one raised while building the SQL, becomes an
            ' ApplicationException that carries the table name and the original message and keeps
            ' the original as InnerException.
            Throw New ApplicationException("clsDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Filters by equality on each supplied parameter, taking the column name from the parameter
    ''' name, and returns the first matching row or Nothing. With no parameters the SQL has no WHERE
    ''' clause and behaves like the unfiltered overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrLogType

        Dim drReturn As clsDrLogType = Nothing

        Try
            Dim lstWhereClause As New List(Of String)
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            ' Each parameter name must be a column name prefixed with '@'. For example,
            ' @fldLogTypeActive with value True adds the condition [fldLogTypeActive] =
            ' @fldLogTypeActive.
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                ' A name without '@' stops the build here, inside the Try, so the caller receives
                ' this message wrapped by the general handler.
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spCurrent.ParameterName)
                ' Trim removes '@' from both ends, so @fldLogTypeID becomes the bracketed column
                ' fldLogTypeID. The value never enters the SQL text and is sent only as the
                ' parameter.
                lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            ' Conditions are joined with AND. Passing @fldLogTypeID = 3 and @fldLogTypeActive =
            ' True gives WHERE [fldLogTypeID] = @fldLogTypeID AND [fldLogTypeActive] =
            ' @fldLogTypeActive.
            If lstWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            ' Load the data
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same SqlParameter objects whose names built the WHERE clause are added here,
                ' so every placeholder in the SQL has a matching entry in the collection.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Using dtTable As New clsDtLogType
                        apAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Rows after the first are dropped, so a filter that matches several
                            ' rows returns whichever row the server sent first.
                            drReturn = DirectCast(dtTable.Rows(0), clsDrLogType)
                        End If
                    End Using
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

	''' <summary>
	''' Works like the parameter-filtered GetDataRow, except that a parameter whose Value is a
	''' String is compared with LIKE. The caller's text may therefore carry SQL wildcards such as %
	''' and _.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrLogType

		Dim drReturn As clsDrLogType = Nothing

		Try
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
			For Each spCurrent As SqlClient.SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spCurrent.ParameterName)
				' The test is on the runtime type of Value. A String such as 'Err%' for
				' @fldLogTypeDescription gives [fldLogTypeDescription] LIKE
				' @fldLogTypeDescription, while a Long, Boolean, DBNull or Nothing value takes the
				' equality branch.
				If TypeOf spCurrent.Value Is String Then
					' A string without wildcards still goes through LIKE, which for plain text
					' acts much like equality, but any %, _ or [ in it is read as a pattern
					' character.
					lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			If lstWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Using dtTable As New clsDtLogType
						apAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							drReturn = DirectCast(dtTable.Rows(0), clsDrLogType)
						End If
					End Using
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function


	''' <summary>
	''' Looks up a row by fldLogTypeID through a fixed, named parameter and returns the first row
	''' found, or Nothing when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldLogTypeID As Long) As clsDrLogType

		Dim drReturn As clsDrLogType = Nothing

		Try
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long, which maps to bigint. The name
				' matches the @fldLogTypeID placeholder in the SQL text.
				cmdToExecute.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Using dtTable As New clsDtLogType
						apAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							drReturn = DirectCast(dtTable.Rows(0), clsDrLogType)
						End If
					End Using
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function


	''' <summary>
	''' Returns every LogType row in a new typed table that the caller owns. Unlike the row methods,
	''' this method does not dispose the table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtLogType

        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Load the data
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Declared outside a Using because it is returned. A Return inside the nested
                    ' Using blocks still disposes the adapter and command before control leaves.
                    Dim dtTable As New clsDtLogType
                    apAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

    End Function

	''' <summary>
	''' Returns all rows ordered by the caller's expression. The expression is checked by
	''' CheckOrderBy and then joined into the SQL text, because an ORDER BY column cannot be sent as
	''' a parameter value.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtLogType

		Try
			' CheckOrderBy runs while the SQL string is built, inside the Try, so a rejected sort
			' expression reaches the caller as an ApplicationException that wraps CheckOrderBy's
			' own exception.
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] ORDER BY " & CheckOrderBy(strOrderBy)

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dtTable As New clsDtLogType
					apAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

	End Function

    ''' <summary>
    ''' Returns all rows whose columns equal the supplied parameter values, as a new typed table.
    ''' Passing no parameters returns every row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtLogType

        Try
            Dim lstWhereClause As New List(Of String)
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spCurrent.ParameterName)
                lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If lstWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            ' Load the data
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dtTable As New clsDtLogType
                    apAdapter.Fill(dtTable)
                    ' When no row matches, the result is an empty table, not Nothing.
                    Return dtTable
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

    End Function

	''' <summary>
	''' Combines the equality filter with sorting. T-SQL requires WHERE before ORDER BY, so the
	''' clauses are appended in that order.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtLogType

		Try
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
			For Each spCurrent As SqlClient.SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spCurrent.ParameterName)
				lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next
			If lstWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
			' Appended after any WHERE clause, so with no parameters the result is a sorted read
			' of the whole table.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dtTable As New clsDtLogType
					apAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

	End Function
	''' <summary>
	''' Returns every row that matches the parameters, as a new typed table the caller owns. String
	''' values are compared with LIKE and all other values with equality.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtLogType

		Try
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
			For Each spCurrent As SqlClient.SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spCurrent.ParameterName)
				' For example, @fldLogTypeDescription = '%Alarm%' matches descriptions that
				' contain that text, while @fldLogTypeActive = False still needs an exact match.
				If TypeOf spCurrent.Value Is String Then
					lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			If lstWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dtTable As New clsDtLogType
					apAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

	End Function
	''' <summary>
	''' LIKE filtering plus sorting. The WHERE clause is complete before ORDER BY is appended.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtLogType

		Try
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
			For Each spCurrent As SqlClient.SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spCurrent.ParameterName)
				If TypeOf spCurrent.Value Is String Then
					lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			If lstWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dtTable As New clsDtLogType
					apAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Returns the rows with the given ID as a typed table, which is empty when none match, instead
	''' of a single row or Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldLogTypeID As Long) As clsDtLogType

		Try
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dtTable As New clsDtLogType
					apAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' ID-filtered read with an ORDER BY. The sort term follows the fixed WHERE clause in the same
	''' string.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldLogTypeID As Long) As clsDtLogType

		Try
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID ORDER BY " & CheckOrderBy(strOrderBy)

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dtTable As New clsDtLogType
					apAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Fills a new typed data set with every LogType row and returns it to the caller, who then
	''' owns it.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsLogType

        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Load the data
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsLogType
                    ' Rows go into the data set table named LogType. With the adapter's default
                    ' settings, Fill creates a plain table of that name if the data set has none,
                    ' so this name must match the typed data set's table.
                    apAdapter.Fill(dsDataSet, "LogType")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

    End Function

	''' <summary>
	''' Sorted counterpart of the unfiltered GetDataSet. The expression passes through CheckOrderBy
	''' before it is joined into the SQL.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsLogType

		Try
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] ORDER BY " & CheckOrderBy(strOrderBy)

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dsDataSet As New clsDsLogType
					apAdapter.Fill(dsDataSet, "LogType")
					Return dsDataSet
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Equality-filtered read into a typed data set. The WHERE clause is built from parameter names
	''' the same way as in the matching GetDataTable overload.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsLogType

        Try
            Dim lstWhereClause As New List(Of String)
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spCurrent.ParameterName)
                lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If lstWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            ' Load the data
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsLogType
                    apAdapter.Fill(dsDataSet, "LogType")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

    End Function

	''' <summary>
	''' Equality filter and sort combined. An empty parameter list leaves only the ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsLogType

		Try
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String

			' Build SQL statement
			strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
			For Each spCurrent As SqlClient.SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spCurrent.ParameterName)
				lstWhereClause.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next
			If lstWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Load the data
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using apAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dsDataSet As New clsDsLogType
					apAdapter.Fill(dsDataSet, "LogType")
					Return dsDataSet
				End Using
			End Using

		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region " Private Methods "

	' Accepts only column names, brackets, separators and sort keywords in a sort expression
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

		' A null or empty expression gives a term that leaves the rows unsorted.
		If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
		' Every character is checked before the pattern test, so text containing quotes,
		' semicolons, hyphens, parentheses or other punctuation is rejected here. For example,
		' 'fldLogTypeID;' fails on the semicolon.
		For Each chrCurrent As Char In strOrderBy
			' Allowed characters are any letter or digit, whitespace, underscore, square brackets,
			' comma and period. Char.IsLetterOrDigit also accepts non-ASCII letters and digits.
			If Not (Char.IsLetterOrDigit(chrCurrent) OrElse Char.IsWhiteSpace(chrCurrent) OrElse "_[],.".IndexOf(chrCurrent) >= 0) Then
				Throw New ApplicationException("Invalid character in sort expression: " & strOrderBy)
			End If
		Next
		' The expression must also be a comma-separated list of column names, each optionally
		' followed by ASC or DESC, so no further word can follow a name.
		If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			' Both checks raise an ApplicationException whose message holds the full expression.
			' The calling method's general handler then wraps it again.
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
		' Each Sort method joins the text returned here directly after " ORDER BY ".
		Return OrderByTerm(strOrderBy)

	End Function

#End Region

End Class
