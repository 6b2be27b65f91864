' Loads, deletes and filters rows of the MSAAdjDays table, each row a day key (fldMSAAdjDay) and a
' value (fldMSAAdjValue). The Fill variants build a SELECT, either with a fixed key or with a
' WHERE clause made from SqlParameter names, then let a SqlDataAdapter load the result into a
' DataSet table named "MSAAdjDays". The Delete variants build DELETE statements the same way, and
' the Lookup functions turn the same kind of parameters into a DataTable.Select filter over rows
' already in memory. The Param functions make parameters whose names match the column names, so
' their output can be passed straight to these builders. Every database and lookup method rethrows
' a ThreadAbortException unchanged and wraps any other error in an ApplicationException that names
' the method and the table.
Partial Friend NotInheritable Class clsDbMSAAdjDays

#Region " Fill "

	' **********************************************************************************************************
	' *** Fill() Methods
	' ***
	' *** Fill() methods load the MultiSpecAdjustedDays table.
	' *** There are variations of each Fill() method overload.
	' *** The variations are basically create a SELECT command with
	' *** various combinations of WHERE <condition>, <condition>, ... 
	' *** ORDER BY...
	' *** * Fill( DataSet, SqlConnection, SqlTransaction )
	' *** * FillSort( DataSet, ORDER BY, SqlConnection, SqlTransaction )
	' *** * Fill( DataSet, SqlConnection, SqlTransaction, SqlParameter())
	' *** * FillSort( DataSet, ORDER BY, SqlConnection, SqlTransaction, SqlParameter())
	' *** * FillLike( DataSet, SqlConnection, SqlTransaction, SqlParameter())
	' *** * FillLikeSort( DataSet, ORDER BY, SqlConnection, SqlTransaction, SqlParameter())
	' *** * Fill( DataSet, SqlConnection, SqlTransaction, Keys )
	' ***
	' **********************************************************************************************************

	Friend Shared Overloads Sub FillSort( _
			ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal intfldMSAAdjDay As Integer)

		' The command below gets no transaction, so this overload can only be used on a connection
		' that has no pending local transaction; ADO.NET refuses to run a command without its
		' Transaction set on such a connection.
		Try

			' strOrderBy is appended as written after ORDER BY, so it must be a valid column list
			' such as "[fldMSAAdjValue] DESC".
			Dim strSQL As String = _
				"SELECT [fldMSAAdjDay], [fldMSAAdjValue] " & _
				"FROM [MSAAdjDays] " & _
				"WHERE [fldMSAAdjDay] = @fldMSAAdjDay " & _
				"ORDER BY " & OrderByTerm(strOrderBy)

			' The ORDER BY text comes from OrderByTerm, so callers control sorting only through
			' that function's handling of strOrderBy.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Integer argument, which gives an int
                ' parameter that matches the key column.
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' If the DataSet already holds a "MSAAdjDays" table, the adapter adds to it
					' rather than replacing it. If the connection is closed, the adapter opens it
					' and closes it again.
					daAdapter.Fill(dsDataSet, "MSAAdjDays")

				End Using

			End Using

		Catch eExcept As Threading.ThreadAbortException

			' Do nothing for this type of exception

			Throw

		Catch eExcept As Exception

            ' The original exception is kept as InnerException, so callers can still inspect the
            ' SqlException behind the wrapped message.
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & eExcept.Message, eExcept)

		End Try

	End Sub

    ''' <summary>
    ''' Loads every row of the table, with no filter and no defined order, inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Overloads Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            Dim strSQL As String = _
                "SELECT [fldMSAAdjDay], [fldMSAAdjValue] " & _
                "FROM [MSAAdjDays]"

            ' Passing stTransaction binds the command to the caller's transaction, so the SELECT
            ' sees that transaction's uncommitted changes. The transaction must belong to
            ' scConnection.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the unfiltered Fill, but the rows arrive in the order given by strOrderBy.
    ''' </summary>
    Friend Shared Overloads Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            ' There is no WHERE clause here, so ORDER BY follows the FROM clause directly.
            Dim strSQL As String = _
               "SELECT [fldMSAAdjDay], [fldMSAAdjValue] " & _
               "FROM [MSAAdjDays]" & _
               " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an equality filter from the parameters. Each parameter's name, without the '@', is
    ''' taken as a column name, and all conditions are joined with AND.
    ''' </summary>
    Friend Shared Overloads Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As List(Of String) = New List(Of String)

            strSQL = _
                "SELECT [fldMSAAdjDay], [fldMSAAdjValue] " & _
                "FROM [MSAAdjDays]"

            ' A name without '@' is rejected before any SQL is sent, because the same text serves
            ' both as the column name and as the placeholder in the statement.
            For Each aspParam In aspParams
                ' Enforce naming convention for parameters
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

                ' For example, a parameter named "@fldMSAAdjDay" produces "[fldMSAAdjDay] =
                ' @fldMSAAdjDay". Trim removes '@' from both ends of the name.
                aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            Next

            ' With no parameters, no WHERE clause is added, so every row is loaded. Two parameters
            ' give "WHERE [a] = @a AND [b] = @b".
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The same parameter objects bound into the text are attached here. A SqlParameter
                ' that already belongs to another command's collection cannot be added, so each
                ' call needs its own parameter objects.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the equality filter of the parameter overload with a caller-chosen sort.
    ''' </summary>
    Friend Shared Overloads Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As List(Of String) = New List(Of String)

            strSQL = _
                "SELECT [fldMSAAdjDay], [fldMSAAdjValue] " & _
                "FROM [MSAAdjDays]"

            For Each aspParam In aspParams
                ' Enforce naming convention for parameters
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

                aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            Next

            ' WHERE has to be appended before ORDER BY, because SQL requires that clause order.
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like the parameter Fill, but a string value becomes a LIKE pattern, so any wildcards such as
    ''' '%' must be part of the value itself.
    ''' </summary>
    Friend Shared Overloads Sub FillLike( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As List(Of String) = New List(Of String)

            strSQL = _
                "SELECT [fldMSAAdjDay], [fldMSAAdjValue] " & _
                "FROM [MSAAdjDays]"

            For Each aspParam In aspParams
                ' Enforce naming convention for parameters
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

                ' The choice depends on the runtime type of Value. A String value of "1%" gives
                ' "[col] LIKE @col", while an Integer value falls through to equality.
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values such as the Integer day key or the Decimal value keep
                    ' exact matching.
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next

            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the same LIKE/equality filter as FillLike, followed by the caller's ORDER BY.
    ''' </summary>
    Friend Shared Overloads Sub FillLikeSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As List(Of String) = New List(Of String)

            strSQL = _
                "SELECT [fldMSAAdjDay], [fldMSAAdjValue] " & _
                "FROM [MSAAdjDays]"

            For Each aspParam In aspParams
                ' Enforce naming convention for parameters
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next

            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' The sort goes after the WHERE clause, or directly after FROM when no parameters were
            ' given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

	''' <summary>
	''' Loads only the row or rows whose key equals intfldMSAAdjDay, within the caller's
	''' transaction.
	''' </summary>
	Friend Shared Overloads Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal intfldMSAAdjDay As Integer)

		Try

            Dim strSQL As String = _
                "SELECT [fldMSAAdjDay], [fldMSAAdjValue] " & _
                "FROM [MSAAdjDays] " & _
                "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)

					daAdapter.Fill(dsDataSet, "MSAAdjDays")

				End Using

			End Using

		Catch eExcept As Threading.ThreadAbortException

			' Do nothing for this type of exception

			Throw

		Catch eExcept As Exception

            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & eExcept.Message, eExcept)

		End Try

	End Sub


#End Region


#Region " Delete "

    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.PcsConnectionString, so this delete runs
    ''' outside any caller transaction and takes effect at once.
    ''' </summary>
    Friend Shared Sub Delete( _
       ByVal intfldMSAAdjDay As Integer)

        Try
            Dim strSQL As String = _
                "DELETE FROM [MSAAdjDays] " & _
                "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            ' The Using block disposes the connection even when the command throws, so the
            ' connection never outlives the call.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
                    ' The count of affected rows is discarded, so a key that matches nothing
                    ' completes without an error.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Delete: Error deleting data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the rows matching every parameter, joined with AND, on a connection this method
    ''' opens and disposes itself.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As List(Of String) = New List(Of String)

            strSQL = _
                "DELETE FROM [MSAAdjDays]"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Parameter names are checked after the connection is open. A bad name throws
                ' inside the Using block, so the connection is still disposed.
                For Each aspParam In aspParams
                    ' Enforce naming convention for parameters
                    If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                Next

                ' With no parameters, no WHERE clause is added, and the statement removes every
                ' row in the table.
                If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Delete: Error deleting data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open, because ExecuteNonQuery does
    ''' not open it as a data adapter would.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intfldMSAAdjDay As Integer)

        Try
            Dim strSQL As String = _
                "DELETE FROM [MSAAdjDays] " & _
                "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Delete: Error deleting data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the filter from parameters on the caller's open connection, with no transaction.
    ''' Passing no parameters deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As List(Of String) = New List(Of String)

            strSQL = _
                "DELETE FROM [MSAAdjDays]"

            For Each aspParam In aspParams
                ' Enforce naming convention for parameters
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

                aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            Next

            ' The conditions are the same equality conditions used by the parameter Fill
            ' overloads.
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Delete: Error deleting data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by key inside the caller's transaction, so the delete is undone if that transaction
    ''' rolls back.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intfldMSAAdjDay As Integer)

        Try
            Dim strSQL As String = _
                "DELETE FROM [MSAAdjDays] " & _
                "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Delete: Error deleting data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the filter from parameters inside the caller's transaction. The connection must be
    ''' open and must own stTransaction.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As List(Of String) = New List(Of String)

            strSQL = _
                "DELETE FROM [MSAAdjDays]"

            For Each aspParam In aspParams
                ' Enforce naming convention for parameters
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

                aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            Next

            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Do nothing for this type of exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Delete: Error deleting data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

#End Region


#Region " LookupDataRowFromTable() "

	' **********************************************************************************************************
	' *** LookupDataRowFromTable() Methods
	' ***
	' *** LookupDataRowFromTable() methods return data rows from the MSAAdjDays in memory table.
	' *** * LookupDataRowFromTable( DataTable, SqlParameter, SqlParameter... )
	' ***

	' =======================================================================================================================================
	' == LookupDataRowFromTable( DataTable, SqlParameter... )
	' ==

	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtMSAAdjDays, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAAdjDays

		Dim aList As New List(Of String)

		Try

			' ++++ Build string to identify column and value to use for row selection
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The prefix is checked as a Char here. The name after it, taken with
				' Substring(1), becomes the column in the DataTable.Select expression.
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' ++++ Check whether the parameter value is text
					If TypeOf spParam.Value Is String Then
						' Strings are tested first, because IsNumeric("12") is True and would
						' otherwise leave the value unquoted. Single quotes are doubled, so the
						' value it's becomes the literal 'it''s'.
						aList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
					ElseIf TypeOf spParam.Value Is Boolean Then
						' A Boolean becomes the text True or False, which DataTable filter
						' expressions accept as Boolean literals.
						aList.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
					ElseIf TypeOf spParam.Value Is DateTime Then
						' ++++ The date-time value is being loaded into a string using a format
						' ++++  that SQL will recognize, and the invariant culture (which uses
						' ++++  the US-style date format) to ensure it is portable across 
						' ++++  cultures.
						aList.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
					ElseIf IsNumeric(spParam.Value) Then
						' ++++ Use the invariant culture (which uses a dot (".") as the
						' ++++  decimal separator ) to ensure the SQL statement will
						' ++++  work with the SQL server regardless of the locale.
						aList.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
					ElseIf TypeOf spParam.Value Is Guid Then
						' A Guid is written in its standard string form inside quotes.
						aList.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
					Else
						' Any other type ends up here and fails, DBNull included, so a filter on a
						' null column value cannot be expressed with these lookups.
						Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
					End If
				End If


			Next

			' ++++ Retrieve that data rows that match the criteria.
			Dim adrResults As clsDrMSAAdjDays() = _
				CType(dtTable.Select(String.Join(" AND ", aList.ToArray)), clsDrMSAAdjDays())

			' Returns Nothing when no in-memory row matches, so callers must test for Nothing
			' before using the result.
			If adrResults Is Nothing OrElse adrResults.Length = 0 Then
				Return Nothing

			Else
				' Only the first matching row is returned, and any further matches are ignored.
				Return adrResults(0)

			End If

		Catch eExcept As Threading.ThreadAbortException
			' ++++ Do nothing for this type of exception
			Throw

		Catch eExcept As Exception
			' Select syntax errors, such as a parameter name that is not a column of dtTable,
			' arrive here wrapped with the lookup's own message.
			Throw New ApplicationException("clsDbMSAAdjDays.LookupDataRowFromTable: Error filtering data in table ""MSAAdjDays"": " & eExcept.Message, eExcept)

		End Try

	End Function


#End Region


#Region " LookupDataTableFromTable() "

	' **********************************************************************************************************
	' *** LookupDataTableFromTable() Methods
	' ***
	' *** LookupDataTableFromTable() methods return a subset of an in-memory table in a DataTable.
	' *** * LookupDataTableFromTable( DataTable, SqlParameter, SqlParameter... )
	' ***

	' =======================================================================================================================================
	' == LookupDataTableFromTable( DataTable, SqlParameter... )
	' ==

	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtMSAAdjDays, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAAdjDays

		' Collects one filter condition per parameter. The conditions are joined with AND, the
		' same way as in LookupDataRowFromTable.
		Dim aList As New List(Of String)

		Try

			' ++++ Create a DataTable to hold the desired rows selected from the
			' ++++   in-memory table.
			Dim dtResults As New clsDtMSAAdjDays

			' Each parameter must be named after a column of dtTable, because the name without its
			' '@' becomes the column in the filter.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@"c) Then
	                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' ++++ Check whether the parameter value is text
	                If TypeOf spParam.Value Is String Then
	                    ' Quotes are doubled here just as in the single-row lookup, so a value
	                    ' containing an apostrophe still filters correctly.
	                    aList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
	                ElseIf TypeOf spParam.Value Is Boolean Then
	                    aList.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
	                ElseIf TypeOf spParam.Value Is DateTime Then
	                    ' ++++ The date-time value is being loaded into a string using a format
	                    ' ++++  that SQL will recognize, and the invariant culture (which uses
	                    ' ++++  the US-style date format) to ensure it is portable across 
	                    ' ++++  cultures.
	                    aList.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
	                ElseIf IsNumeric(spParam.Value) Then
	                    ' ++++ Use the invariant culture (which uses a dot (".") as the
	                    ' ++++  decimal separator ) to ensure the SQL statement will
	                    ' ++++  work with the SQL server regardless of the locale.
	                    aList.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
	                ElseIf TypeOf spParam.Value Is Guid Then
	                    ' A Guid is compared through its string form in quotes.
	                    aList.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
	                Else
	                    ' Unsupported value types, including DBNull, stop the lookup before Select
	                    ' runs.
	                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
	                End If


	            End If
	        Next

			' ++++ Retrieve that data rows that match the criteria.
			Dim adrResults As clsDrMSAAdjDays() = _
					CType(dtTable.Select(String.Join(" AND ", aList.ToArray)), clsDrMSAAdjDays())
			' ImportRow copies each matching row's values and row state into dtResults, so changes
			' made to the returned table do not reach dtTable. When nothing matches, an empty
			' table is returned rather than Nothing.
			If adrResults IsNot Nothing Then
				For Each drRow As clsDrMSAAdjDays In adrResults
					' ++++ Add the selected row to the results table (also copies the data)
					dtResults.ImportRow(drRow)
				Next
			End If

			' ++++ The output table has all the selected rows
			Return dtResults

		Catch eExcept As Threading.ThreadAbortException
			' ++++ Do nothing for this type of exception
			Throw

		Catch eExcept As Exception
			' Errors are wrapped the same way as in the single-row lookup, but under this method's
			' name.
			Throw New ApplicationException("clsDbMSAAdjDays.LookupDataTableFromTable: Error filtering data in table ""MSAAdjDays"": " & eExcept.Message, eExcept)

		End Try

	End Function

#End Region


#Region " Parameter Functions "

	Friend Shared Function ParamfldMSAAdjDay( _
		ByVal intfldMSAAdjDay As Integer) _
			 As SqlClient.SqlParameter

        ' The SqlDbType is set explicitly, so the server sees int no matter how the value would
        ' otherwise be inferred.
        Return New SqlClient.SqlParameter() With {
            .ParameterName = "@fldMSAAdjDay",
            .SqlDbType = SqlDbType.Int,
            .Value = intfldMSAAdjDay
        }

	End Function

	''' <summary>
	''' Makes a parameter for the value column, typed as SQL money, so that filtering on
	''' fldMSAAdjValue compares as that type.
	''' </summary>
	Friend Shared Function ParamfldMSAAdjValue( _
		ByVal decfldMSAAdjValue As Decimal) _
			 As SqlClient.SqlParameter

        ' SqlDbType.Money is fixed here, whereas AddWithValue would infer decimal from a Decimal
        ' argument.
        Return New SqlClient.SqlParameter() With {
            .ParameterName = "@fldMSAAdjValue",
            .SqlDbType = SqlDbType.Money,
            .Value = decfldMSAAdjValue
        }

	End Function

#End Region

    Partial Friend Class clsDtMSAAdjDays

        Inherits TypedTableBase(Of clsDrMSAAdjDays)

        ''' <summary>
        ''' These fields hold this typed table's two DataColumn objects, one for each column of
        ''' MSAAdjDays.
        ''' </summary>
        Private m_dcfldMSAAdjDay As DataColumn
        Private m_dcfldMSAAdjValue As DataColumn

        ''' <summary>
        ''' These four events share the handler type MSAAdjDaysRowChangeEventHandler and carry row
        ''' changes and deletions for clsDrMSAAdjDays rows.
        ''' </summary>
        Public Event MSAAdjDaysRowChanging As MSAAdjDaysRowChangeEventHandler

        Public Event MSAAdjDaysRowChanged As MSAAdjDaysRowChangeEventHandler

        Public Event MSAAdjDaysRowDeleting As MSAAdjDaysRowChangeEventHandler

        Public Event MSAAdjDaysRowDeleted As MSAAdjDaysRowChangeEventHandler

    End Class

End Class
