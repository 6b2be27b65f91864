' Reads and updates rows of the Customer table through SqlClient, as shared members of
' clsDbCustomer. The Update overloads run on a connection and transaction that the caller supplies
' and has already opened, so several writes can commit or roll back together. The GetDataRow,
' GetDataRowLike and GetDataTable members each open, use and close their own connection built from
' modGlobals.Connection.PcsConnectionString, outside any caller transaction. Filtered overloads
' build their SET or WHERE clause from the names of caller-supplied SqlParameter objects, so each
' name must be '@' followed by a column name. Each member wraps failures in an
' ApplicationException that keeps the original as its inner exception, except
' ThreadAbortException, which is rethrown unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbCustomer

	''' <summary>
	''' Overwrites every non-key column of the one Customer record whose ID matches, using the
	''' caller's open connection and transaction; the caller owns commit, rollback and closing.
	''' Optional strings and the two nullable values become SQL NULL when Nothing. Code and name are
	''' passed without a check, so a Nothing there leaves the parameter without a value, which
	''' SqlClient rejects as a missing parameter. An ID that matches no record updates zero rows and
	''' raises no error, because the count from ExecuteNonQuery is discarded.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal lngfldCustomerID As Long, _
		ByVal strfldCustomerCode As String, _
		ByVal strfldCustomerName As String, _
		ByVal strfldCustomerAddress As String, _
		ByVal strfldCustomerCity As String, _
		ByVal strfldCustomerState As String, _
		ByVal strfldCustomerPostcode As String, _
		ByVal strfldCustomerTel As String, _
		ByVal strfldCustomerFax As String, _
		ByVal strfldCustomerEmail As String, _
		ByVal strfldCustomerWeb As String, _
		ByVal strfldCustomerABN As String, _
		ByVal strfldCustomerContact1 As String, _
		ByVal strfldCustomerContact2 As String, _
		ByVal blnfldCustomerActive As Boolean?, _
		ByVal lngfldCustomerPoints As Long? _
	)

        ' The statement names all fifteen non-key columns, so a column the caller has no new value
        ' for must still be passed its current value, or it is overwritten.
        Const CstrSQL As String = "UPDATE [Customer] SET [fldCustomerCode] = @fldCustomerCode, [fldCustomerName] = @fldCustomerName, [fldCustomerAddress] = @fldCustomerAddress, [fldCustomerCity] = @fldCustomerCity, [fldCustomerState] = @fldCustomerState, [fldCustomerPostcode] = @fldCustomerPostcode, [fldCustomerTel] = @fldCustomerTel, [fldCustomerFax] = @fldCustomerFax, [fldCustomerEmail] = @fldCustomerEmail, [fldCustomerWeb] = @fldCustomerWeb, [fldCustomerABN] = @fldCustomerABN, [fldCustomerContact1] = @fldCustomerContact1, [fldCustomerContact2] = @fldCustomerContact2, [fldCustomerActive] = @fldCustomerActive, [fldCustomerPoints] = @fldCustomerPoints WHERE [fldCustomerID] = @fldCustomerID"

        ' Everything from building the command to running it sits inside the Try, so a failure at
        ' any step is reported through the same wrapped exception.
        Try

            ' Setup the command to execute.
            Using cmdToExecute As New SqlCommand(CstrSQL, scConnection, stTransaction)

                ' Set command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Create parameters.
                With cmdToExecute.Parameters
                    ' The key is bound as BigInt to match the Long argument and appears only in
                    ' the WHERE clause, so it selects the record and is never changed.
                    .Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
                    .Add("@fldCustomerCode", SqlDbType.VarChar).Value = strfldCustomerCode
                    .Add("@fldCustomerName", SqlDbType.VarChar).Value = strfldCustomerName
                    ' Nothing is mapped to DBNull.Value so the column is stored as NULL; an empty
                    ' string is not Nothing and is stored as an empty string, so "" and Nothing
                    ' give different results in the table. The same test repeats for each optional
                    ' text column below.
                    If strfldCustomerAddress Is Nothing Then
                        .Add("@fldCustomerAddress", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerAddress", SqlDbType.VarChar).Value = strfldCustomerAddress
                    End If
                    If strfldCustomerCity Is Nothing Then
                        .Add("@fldCustomerCity", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerCity", SqlDbType.VarChar).Value = strfldCustomerCity
                    End If
                    If strfldCustomerState Is Nothing Then
                        .Add("@fldCustomerState", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerState", SqlDbType.VarChar).Value = strfldCustomerState
                    End If
                    If strfldCustomerPostcode Is Nothing Then
                        .Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = strfldCustomerPostcode
                    End If
                    If strfldCustomerTel Is Nothing Then
                        .Add("@fldCustomerTel", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerTel", SqlDbType.VarChar).Value = strfldCustomerTel
                    End If
                    If strfldCustomerFax Is Nothing Then
                        .Add("@fldCustomerFax", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerFax", SqlDbType.VarChar).Value = strfldCustomerFax
                    End If
                    If strfldCustomerEmail Is Nothing Then
                        .Add("@fldCustomerEmail", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerEmail", SqlDbType.VarChar).Value = strfldCustomerEmail
                    End If
                    If strfldCustomerWeb Is Nothing Then
                        .Add("@fldCustomerWeb", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerWeb", SqlDbType.VarChar).Value = strfldCustomerWeb
                    End If
                    If strfldCustomerABN Is Nothing Then
                        .Add("@fldCustomerABN", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerABN", SqlDbType.VarChar).Value = strfldCustomerABN
                    End If
                    If strfldCustomerContact1 Is Nothing Then
                        .Add("@fldCustomerContact1", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerContact1", SqlDbType.VarChar).Value = strfldCustomerContact1
                    End If
                    If strfldCustomerContact2 Is Nothing Then
                        .Add("@fldCustomerContact2", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerContact2", SqlDbType.VarChar).Value = strfldCustomerContact2
                    End If
                    ' A Boolean? with no value becomes NULL; otherwise the boxed Boolean is bound
                    ' as Bit, so True stores 1 and False stores 0.
                    If (blnfldCustomerActive Is Nothing) Then
                        .Add("@fldCustomerActive", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerActive", SqlDbType.Bit).Value = blnfldCustomerActive
                    End If
                    ' Points follow the same rule: a Long? with no value clears the column to
                    ' NULL, while a value of 0 stores zero, so callers must choose between
                    ' "unknown" and "none".
                    If (lngfldCustomerPoints Is Nothing) Then
                        .Add("@fldCustomerPoints", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        .Add("@fldCustomerPoints", SqlDbType.BigInt).Value = lngfldCustomerPoints
                    End If
                End With

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing keeps the ThreadAbortException type intact for the runtime and callers
            ' instead of hiding it inside the ApplicationException below.
            Throw
        Catch ex As Exception
            ' The message names the method and table, followed by the original message; the
            ' original exception is passed as the inner exception so its stack trace survives.
            Throw New ApplicationException("clsDbCustomer.Update: Error updating record in table ""Customer"": " & ex.Message, ex)
        End Try

    End Sub

	''' <summary>
	''' Same full-record update as the overload above, but every value, the ID included, is read
	''' from the row's columns through the FieldName members. Null columns in a row already hold
	''' DBNull.Value, so no Nothing checks are needed here. Changing the ID column in the row
	''' changes which record is targeted.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal drRow As clsDrCustomer _
	)

		' The SQL text is identical to the one in the argument overload, so a column added to one
		' statement must also be added to the other.
		Const CstrSQL As String = "UPDATE [Customer] SET [fldCustomerCode] = @fldCustomerCode, [fldCustomerName] = @fldCustomerName, [fldCustomerAddress] = @fldCustomerAddress, [fldCustomerCity] = @fldCustomerCity, [fldCustomerState] = @fldCustomerState, [fldCustomerPostcode] = @fldCustomerPostcode, [fldCustomerTel] = @fldCustomerTel, [fldCustomerFax] = @fldCustomerFax, [fldCustomerEmail] = @fldCustomerEmail, [fldCustomerWeb] = @fldCustomerWeb, [fldCustomerABN] = @fldCustomerABN, [fldCustomerContact1] = @fldCustomerContact1, [fldCustomerContact2] = @fldCustomerContact2, [fldCustomerActive] = @fldCustomerActive, [fldCustomerPoints] = @fldCustomerPoints WHERE [fldCustomerID] = @fldCustomerID"

		Try

			' Setup the command to execute.
			Using cmdToExecute As New SqlCommand(CstrSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdToExecute.CommandTimeout = 30

				' Create parameters.
				With cmdToExecute.Parameters
					' The key is read from the row like any other column, so the row must carry
					' the ID of an existing record, or zero rows are updated without an error.
					.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(clsDbCustomer.FieldNamefldCustomerID)
					.Add("@fldCustomerCode", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerCode)
					.Add("@fldCustomerName", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerName)
					.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerAddress)
					.Add("@fldCustomerCity", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerCity)
					.Add("@fldCustomerState", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerState)
					.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerPostcode)
					.Add("@fldCustomerTel", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerTel)
					.Add("@fldCustomerFax", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerFax)
					.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerEmail)
					.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerWeb)
					.Add("@fldCustomerABN", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerABN)
					.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerContact1)
					.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerContact2)
					' The Bit and BigInt columns are passed as the row holds them; a DBNull there
					' writes NULL and clears the column.
					.Add("@fldCustomerActive", SqlDbType.Bit).Value = drRow(clsDbCustomer.FieldNamefldCustomerActive)
					.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = drRow(clsDbCustomer.FieldNamefldCustomerPoints)
				End With

				' Execute the query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomer.Update: Error updating record in table ""Customer"": " & ex.Message, ex)
		End Try

	End Sub


	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal lngfldCustomerID As Long, _
		ByVal ParamArray aspParams() As SqlParameter)

		' The statement is assembled at run time because the set of columns varies with each call.
		Dim strSQL As String

		' Collects one "[column] = @column" entry for each supplied parameter, in the order given.
		Dim lstFields As New List(Of String)

		Try

			' Build field name list.
			For Each spParam As SqlParameter In aspParams
				' The column name is taken from the parameter name, so a name without the '@'
				' prefix cannot be turned into a matching placeholder and is refused before any
				' SQL runs.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' TrimStart removes only leading '@' characters, so "@fldCustomerTel" becomes
				' "[fldCustomerTel] = @fldCustomerTel". Only the name reaches the SQL text; the
				' value is bound separately.
				lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' Build SQL statement.
			strSQL = "UPDATE [Customer] SET " & Join(lstFields.ToArray, ", ") & " WHERE [fldCustomerID] = @fldCustomerID"

			' Setup the command to execute.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdToExecute.CommandTimeout = 30

				' Create parameters.
				With cmdToExecute.Parameters
					' The key parameter is added here because the WHERE clause always refers to
					' @fldCustomerID; the caller's parameters then supply the values for the SET
					' entries.
					.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID

					' Add user-defined parameters.
					.AddRange(aspParams)

				End With

				' Execute the query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomer.Update: Error updating record in table ""Customer"": " & ex.Message, ex)
		End Try

	End Sub

    ''' <summary>
    ''' Returns the first row of the whole Customer table, or Nothing when the table is empty. There
    ''' is no ORDER BY, so which row comes first is left to the server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrCustomer

        ' The column list matches the one used by the other readers, so each fills a clsDtCustomer
        ' with the same columns.
        Const CstrSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

		' Connection, command, adapter and table are all created inside the Try, so a failure to
		' connect is wrapped the same way as a failure in the query.
		Try

			' Starts as Nothing so an empty result returns Nothing instead of raising an error.
			Dim dr As clsDrCustomer = Nothing

            ' Each call opens its own connection from the shared connection string, so this read
            ' cannot take part in a caller's transaction.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlCommand(CstrSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmdToExecute)
                        Using dtCustomer As New clsDbCustomer.clsDtCustomer
                            ' Fill runs the SELECT and loads the results into the typed table, so
                            ' its rows can be cast to clsDrCustomer below.
                            adp.Fill(dtCustomer)
                            ' Only the first row is kept; any further matching rows are discarded
                            ' when the table goes out of scope.
                            If dtCustomer.Rows.Count > 0 Then dr = DirectCast(dtCustomer.Rows(0), clsDrCustomer)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

            Return dr

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbCustomer.GetDataRow: Error retrieving data from table ""Customer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first Customer row whose columns equal every supplied parameter value, or
    ''' Nothing if none match. Conditions are joined with AND, so each parameter narrows the match.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomer

        ' WARNING  This method has limited testing. 
        '          Ensure appropriate testing is carried out before using it.

        Dim strSQL As String

        Try

            ' Holds one equality condition for each parameter and is joined into the WHERE clause.
            Dim lstFields As New List(Of String)

            ' Build SQL statement.
			strSQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

            ' Add user-defined parameters.
            For Each spParam As SqlParameter In aspParams
                ' The column name comes from the parameter name, so a name without '@' cannot form
                ' a valid condition and is refused before the query runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. For example, "@fldCustomerCode"
                ' gives "[fldCustomerCode] = @fldCustomerCode".
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters no WHERE clause is added, and the call behaves like the
            ' unfiltered GetDataRow.
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

			Dim dr As clsDrCustomer = Nothing

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The caller's parameters are bound under the same names as the placeholders
                    ' written into the WHERE clause.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmdToExecute)
                        Using dtCustomer As New clsDbCustomer.clsDtCustomer
                            adp.Fill(dtCustomer)
                            ' When several rows match, only the first one returned by the server
                            ' is kept.
                            If dtCustomer.Rows.Count > 0 Then dr = DirectCast(dtCustomer.Rows(0), clsDrCustomer)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

            Return dr

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataRow: Error retrieving data from table ""Customer"": " & ex.Message, ex)
        End Try

    End Function


    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomer

        ' WARNING  This method has limited testing. 
        '          Ensure appropriate testing is carried out before using it.

        Dim strSQL As String

        Try

            Dim lstFields As New List(Of String)

            ' Build SQL statement.
			strSQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

            ' Add user-defined parameters.
            For Each spParam As SqlParameter In aspParams
                ' The '@' check runs before the type test, so a badly named parameter is refused
                ' whatever its value.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen from the run-time type of the value. A value of Nothing
                ' or DBNull is not a String, so it takes the equality branch.
                If TypeOf (spParam.Value) Is String Then
                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' No parameters means no WHERE clause, so the first row of the whole table is
            ' returned.
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

			Dim dr As clsDrCustomer = Nothing

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Parameter values go to the server as bound values. Only the parameter names,
                    ' already checked for the '@' prefix, become part of the SQL text.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmdToExecute)
                        Using dtCustomer As New clsDbCustomer.clsDtCustomer
                            adp.Fill(dtCustomer)
                            If dtCustomer.Rows.Count > 0 Then dr = DirectCast(dtCustomer.Rows(0), clsDrCustomer)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

            Return dr

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataRow: Error retrieving data from table ""Customer"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Fetches the single record with the given ID, or Nothing if no record has it.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldCustomerID As Long) As clsDrCustomer

        ' The ID filter is fixed in the statement text, so only the parameter value changes from
        ' call to call.
        Const CstrSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] WHERE [fldCustomerID] = @fldCustomerID"

		Try

			Dim dr As clsDrCustomer = Nothing

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlCommand(CstrSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the argument; a Long is sent as
                    ' BigInt, which matches the key type used by the Update overloads.
                    cmdToExecute.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
                    Using adp As New SqlDataAdapter(cmdToExecute)
                        Using dtCustomer As New clsDbCustomer.clsDtCustomer
                            adp.Fill(dtCustomer)
                            ' With a matching ID the table holds at most the rows carrying that
                            ' ID; the first one is returned.
                            If dtCustomer.Rows.Count > 0 Then dr = DirectCast(dtCustomer.Rows(0), clsDrCustomer)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

            Return dr

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataRow: Error retrieving data from table ""Customer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads every Customer row, in no defined order, into a new typed table owned by the caller.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtCustomer

        Const CstrSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

        Try

			Dim dt As clsDtCustomer

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlCommand(CstrSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmdToExecute)
                        ' The table is created inside the adapter block but is not disposed here,
                        ' because it is returned; an empty result gives an empty table, not
                        ' Nothing.
                        dt = New clsDbCustomer.clsDtCustomer
                        adp.Fill(dt)
                    End Using
                End Using
                cnConnection.Close()
            End Using

            Return dt

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads the whole table sorted by the caller's ORDER BY text. Nothing or a blank string
    ''' returns the rows unsorted. The text is appended to the SQL directly because ORDER BY column
    ''' names cannot be passed as bound parameters, so it must first pass SortListOrBlankPattern.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtCustomer

        Dim strSQL As String

        Try

            ' Only column names, brackets, commas, dots and sort keywords are allowed in the sort clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Text that fails the pattern stops the method before any SQL is built; this
                ' exception is then wrapped again by the catch below.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Build SQL statement.
            strSQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
            ' Whitespace-only input adds no ORDER BY. Input such as "[fldCustomerName] DESC"
            ' becomes "... FROM [Customer] ORDER BY [fldCustomerName] DESC".
            If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim() <> "" Then strSQL &= " ORDER BY " & strOrderBy

			Dim dt As clsDtCustomer

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmdToExecute)
                        ' A fresh typed table is filled for each call, so callers never share a
                        ' result.
                        dt = New clsDbCustomer.clsDtCustomer
                        adp.Fill(dt)
                    End Using
                End Using
                cnConnection.Close()
            End Using

            Return dt

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns every Customer row whose columns equal all the supplied parameter values, joined
    ''' with AND; with no parameters it returns the whole table, like the unfiltered GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomer

        ' WARNING  This method has limited testing. 
        '          Ensure appropriate testing is carried out before using it.

        Dim strSQL As String

        Try

            Dim lstFields As New List(Of String)

            ' Build SQL statement.
			strSQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

            ' Add user-defined parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter becomes an equality test on the column named after it, with '@'
                ' trimmed from both ends of the name.
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

			Dim dt As clsDtCustomer

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The same parameter objects named in the WHERE text are attached here, so
                    ' each placeholder has a bound value when the query runs.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmdToExecute)
                        dt = New clsDbCustomer.clsDtCustomer
                        ' The returned table is never Nothing; when nothing matches it has zero
                        ' rows.
                        adp.Fill(dt)
                    End Using
                End Using
                cnConnection.Close()
            End Using

            Return dt

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & ex.Message, ex)
        End Try

    End Function

End Class
