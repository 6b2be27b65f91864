' Reads rows of the SpecieFastGrade table (fldSpecieCode, fldSpeciesFastGradeID, fldGradeCode)
' into a DataSet through shared methods that differ only in how the query is filtered, sorted and
' connected. The GetDataSet* and GetRecord* functions run on a connection and transaction the
' caller supplies and return a new clsDsSpecieFastGrade. The Fill* subs open their own connection
' from modGlobals.Connection.PcsConnectionString and load rows into a DataSet the caller passes
' in. Parameter-array overloads build the WHERE clause from the parameter names, joined with AND,
' using equality or, in the *Like variants, LIKE for string values. Sorted variants append an
' ORDER BY text that CheckOrderBy must accept first, and every failure except a thread abort
' surfaces as an ApplicationException wrapping the original error.
Partial Friend NotInheritable Class clsDbSpecieFastGrade

#Region "Functions"

#Region "GetDataSet.SortStr"

	''' <summary>
	''' Returns every row, ordered by the caller's sort text, on the caller's connection and
	''' transaction. CheckOrderBy validates strOrderBy before the command is built. A rejected value
	''' throws inside the Try, so it reaches the caller wrapped as 'clsDbSpecieFastGrade.GetDataSet:
	''' Error retrieving data ...: Invalid sort expression: ...'.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction) As clsDsSpecieFastGrade

		Try
			Dim strSql As String	' Holds the SQL query

			' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] ORDER BY " & _
                     CheckOrderBy(strOrderBy)
            ' The transaction must belong to scConnection. SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless that transaction is set on the
            ' command, so Nothing works only when no transaction is open.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds, after which the query fails with a timeout that the Catch below
                ' wraps.
                scmCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Assigning to the function name sets the return value. If Fill throws, the
                    ' exception leaves the function and this partly filled set is never returned.
                    GetDataSetSort = New clsDsSpecieFastGrade
                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards, and it leaves an already open connection open. Rows land in a
                    ' table named SpecieFastGrade, the name every method here uses.
                    sdaAdapter.Fill(GetDataSetSort, "SpecieFastGrade")
                End Using
            End Using

		Catch exError As Threading.ThreadAbortException
			' A thread abort is rethrown as is, so the general handler below does not turn it into
			' an ApplicationException.
			Throw
		Catch exError As Exception
			' The original exception is kept as InnerException, and its message is also copied
			' into the new message text. The GetDataSet-family overloads all report under the same
			' 'GetDataSet' prefix.
			Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
				"Error retrieving data from table ""SpecieFastGrade"": " & _
				exError.Message, exError)
		End Try

	End Function
#End Region ' GetDataSet.SortStr

#Region "GetDataSet.AspParamArray"
    ''' <summary>
    ''' Returns the rows that match every supplied parameter, each compared with '=' against the
    ''' column of the same name, on the caller's connection and transaction. With no parameters the
    ''' query has no WHERE clause and returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade

        Try
            Dim strSql As String	' Holds the SQL query
            Dim spParam As SqlClient.SqlParameter
            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim alParams As New List(Of String)

            ' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add any parameters and create a where clause
            For Each spParam In aspParams
                ' The '@' prefix is required because the name serves twice: stripped, it is the
                ' column name, and kept, it is the SQL placeholder. A name without it throws here,
                ' before any database call, and the Catch wraps it.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
                                                    spParam.ParameterName))
                ' Trim removes '@' from both ends, so '@fldGradeCode' yields '[fldGradeCode] =
                ' @fldGradeCode'. The column name comes straight from the parameter name, so it
                ' must match a SpecieFastGrade column or the server rejects the query.
                alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                               "] = " & spParam.ParameterName))
            Next

            ' With an empty list no WHERE is appended, which keeps the SQL valid and selects all
            ' rows.
            If alParams.Count > 0 Then

                ' Example: parameters @fldSpecieCode and @fldGradeCode give '... FROM
                ' [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldGradeCode] =
                ' @fldGradeCode'.
                strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))

            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The same parameter objects supply the values for the placeholders built above.
                ' SqlParameterCollection rejects a parameter that already belongs to another
                ' command's collection, so the same SqlParameter objects cannot simply be passed
                ' to a second call.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsSpecieFastGrade
                    sdaAdapter.Fill(GetDataSet, "SpecieFastGrade")
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & _
                exError.Message, exError)
        End Try

    End Function
#End Region ' GetDataSet.AspParamArray

#Region "GetDataSet.AspParamArray.SortStr"
    ''' <summary>
    ''' Uses the same filtering as the parameter-array GetDataSet and appends the validated sort
    ''' text. The ORDER BY goes after the WHERE clause, or directly after the table name when no
    ''' parameters are given.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade

        Try
            Dim strSql As String	' Holds the SQL query
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            ' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add any parameters and create a where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
                                                    spParam.ParameterName))
                alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                               "] = " & spParam.ParameterName))
            Next

            If alParams.Count > 0 Then

                strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))

            End If

            ' ORDER BY must follow WHERE in SQL, so this append comes after the filter is built.
            ' Example: sort 'fldGradeCode DESC' with @fldSpecieCode gives '... WHERE
            ' [fldSpecieCode] = @fldSpecieCode ORDER BY fldGradeCode DESC'.
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsDsSpecieFastGrade
                    sdaAdapter.Fill(GetDataSetSort, "SpecieFastGrade")
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & _
                exError.Message, exError)
        End Try

    End Function
#End Region ' GetDataSet.AspParamArray.SortStr

#Region "GetDataSetLike.AspParamArray"
    ''' <summary>
    ''' Works like the parameter-array GetDataSet, except that any parameter whose Value is a String
    ''' is compared with LIKE, so the value may carry SQL wildcards such as '%' or '_'. Other
    ''' values, including Nothing and DBNull, use '='.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade

        Try
            Dim strSql As String	' Holds the SQL query
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            ' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add any parameters and create a where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
                                                    spParam.ParameterName))
                ' If the parameter is a string it should do a Like comparison.  
                If TypeOf spParam.Value Is String Then
                    ' Example: @fldGradeCode with value 'A%' gives '[fldGradeCode] LIKE
                    ' @fldGradeCode', which matches codes starting with A. Without wildcards in
                    ' the value, LIKE matches the text exactly.
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] LIKE " & spParam.ParameterName))
                Else
                    ' The type test looks at the .NET Value, not the parameter's SqlDbType, so a
                    ' number passed as a string still gets LIKE.
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] = " & spParam.ParameterName))
                End If
            Next

            ' As in the other overloads, no parameters means no WHERE and the whole table.
            If alParams.Count > 0 Then

                strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))

            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetLike = New clsDsSpecieFastGrade
                    sdaAdapter.Fill(GetDataSetLike, "SpecieFastGrade")
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & _
                exError.Message, exError)
        End Try

    End Function
#End Region ' GetDataSetLike.AspParamArray

#Region "GetDataSetLikeSort.AspParamArray"
    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the validated ORDER BY of GetDataSetSort,
    ''' on the caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade

        Try
            Dim strSql As String	' Holds the SQL query
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            ' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add any parameters and create a where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
                                                    spParam.ParameterName))
                ' If the parameter is a string it should do a Like comparison.  
                If TypeOf spParam.Value Is String Then
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] LIKE " & spParam.ParameterName))
                Else
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] = " & spParam.ParameterName))
                End If
            Next

            If alParams.Count > 0 Then

                strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))

            End If
            ' Appended after the WHERE clause. An invalid sort throws here, after the parameter
            ' names were checked and before any database call.
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetLikeSort = New clsDsSpecieFastGrade
                    sdaAdapter.Fill(GetDataSetLikeSort, "SpecieFastGrade")
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & _
                exError.Message, exError)
        End Try

    End Function
#End Region ' GetDataSetLikeSort.AspParamArray


#Region "GetDataSet.ParamStr(s)"

	''' <summary>
	''' Looks up rows by both key columns using fixed placeholders, so no name building or '@' check
	''' applies. Unlike the parameter-array overload, the filter always uses both values.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short) As clsDsSpecieFastGrade

		Try
			Dim strSql As String	' Holds the SQL query

			' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the argument, so both Short values go to
                ' the server as SmallInt parameters.
                scmCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                scmCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsSpecieFastGrade
                    sdaAdapter.Fill(GetDataSet, "SpecieFastGrade")
                End Using
            End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
				"Error retrieving data from table ""SpecieFastGrade"": " & _
				exError.Message, exError)
		End Try

	End Function
#End Region ' GetDataSet.ParamStr(s)



#End Region ' Functions

#Region "GetRecord"


	''' <summary>
	''' Runs the same two-column query as the Short overload of GetDataSet and returns a fresh set;
	''' only the method name in the error message differs. Nothing here checks the row count: no
	''' match gives an empty table, so the caller must test for rows before reading one.
	''' </summary>
	Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, _
									stTransaction As SqlClient.SqlTransaction, _
									ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short) As clsDsSpecieFastGrade
		Try
			Dim strSql As String	' Holds the SQL query

			' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"
            ' The command runs inside the caller's transaction, so it sees rows that transaction
            ' has written but not yet committed.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                scmCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsSpecieFastGrade
                    sdaAdapter.Fill(GetRecord, "SpecieFastGrade")
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbSpecieFastGrade.GetRecord: " & _
				"Error retrieving data from table ""SpecieFastGrade"": " & _
				exError.Message, exError)
		End Try
	End Function

#Region "GetRecord.AspParamArray"
    ''' <summary>
    ''' Parameter-array form of GetRecord with the same '=' filtering as GetDataSet. It returns
    ''' every matching row, and no parameters means the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade
        Try
            Dim strSql As String	' Holds the SQL query
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            ' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            ' Add any parameters and create a where clause
            For Each spParam In aspParams
                ' Like the other parameter-array methods, this check runs before anything is sent.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
                                                    spParam.ParameterName))
                alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                               "] = " & spParam.ParameterName))
            Next
            If alParams.Count > 0 Then
                strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))
            End If
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsSpecieFastGrade
                    sdaAdapter.Fill(GetRecord, "SpecieFastGrade")
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetRecord: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & _
                exError.Message, exError)
        End Try

    End Function
#End Region ' GetRecord.AspParamArray

#Region "GetRecordLike.AspParamArray"
    ''' <summary>
    ''' LIKE variant of GetRecord: string values use LIKE and everything else uses '='. Errors are
    ''' reported under the GetRecord prefix.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade

        Try
            Dim strSql As String	' Holds the SQL query
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            ' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add any parameters and create a where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
                                                    spParam.ParameterName))
                ' If the parameter is a string it should do a Like comparison.
                If TypeOf spParam.Value Is String Then
                    ' Wildcards in the string value widen the match, so several rows can come
                    ' back.
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] LIKE " & spParam.ParameterName))
                Else
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] = " & spParam.ParameterName))
                End If
            Next

            If alParams.Count > 0 Then

                strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))

            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecordLike = New clsDsSpecieFastGrade
                    sdaAdapter.Fill(GetRecordLike, "SpecieFastGrade")
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetRecord: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & _
                exError.Message, exError)
        End Try

    End Function
#End Region ' GetRecordLike.AspParamArray

#End Region ' GetRecord

#Region "Fill"

	''' <summary>
	''' Loads the whole table into the caller's DataSet on a connection of its own, outside any
	''' transaction the caller may hold. If the DataSet already has a SpecieFastGrade table, the
	''' adapter adds the rows to it. Incoming rows update existing ones only when that table defines
	''' a primary key they match.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Try
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' The connection string is read on every call, so a change to
            ' modGlobals.Connection.PcsConnectionString takes effect on the next Fill.
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Because the connection is opened here, the adapter leaves it open after filling,
                ' and it is closed below.
                scnConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "SpecieFastGrade")
                    End Using
                End Using
                ' End Using disposes the connection anyway, which also closes it when Fill throws
                ' before reaching this line.
                scnConnection.Close()
            End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbSpecieFastGrade.Fill: " & _
				"Error retrieving data from table ""SpecieFastGrade"": " & _
				exError.Message, exError)
		End Try

	End Sub

#Region "Fill.DsStrStr"
	''' <summary>
	''' Loads all rows in the validated sort order into the caller's DataSet on its own connection.
	''' The sort text is checked before the connection opens, so a rejected value makes no database
	''' round trip.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String)

		Try
            Dim strSql As String

            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] ORDER BY " & _
                     CheckOrderBy(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "SpecieFastGrade")
                    End Using
                End Using
                scnConnection.Close()
            End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbSpecieFastGrade.Fill: " & _
				"Error retrieving data from table ""SpecieFastGrade"": " & _
				exError.Message, exError)
		End Try

	End Sub
#End Region ' Fill.DsStrStr

#Region "Fill.AspParamArray"
	''' <summary>
	''' Parameter-array filter, one '=' condition per parameter joined with AND, loading into the
	''' caller's DataSet on its own connection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try
			Dim strSql As String	' Holds the SQL query
			Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            ' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add any parameters and create a where clause
            For Each spParam In aspParams
                ' A bad name throws before the connection is opened, and the Catch wraps it under
                ' the Fill prefix.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
                                                    spParam.ParameterName))
                alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                               "] = " & spParam.ParameterName))
            Next

            If alParams.Count > 0 Then

                strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))

            End If

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' These parameter objects now belong to this command's collection.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "SpecieFastGrade")
                    End Using
                End Using
                scnConnection.Close()
            End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbSpecieFastGrade.Fill: " & _
				"Error retrieving data from table ""SpecieFastGrade"": " & _
				exError.Message, exError)
		End Try

	End Sub
#End Region ' Fill.AspParamArray

#Region "FillSort.AspParamArray"
	''' <summary>
	''' Filtered and sorted load on its own connection: the WHERE clause comes from the parameters
	''' and the ORDER BY from the validated sort text.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try
			Dim strSql As String	' Holds the SQL query
			Dim spParam As SqlClient.SqlParameter
			Dim alParams As New List(Of String)

			' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

			' Add any parameters and create a where clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
													spParam.ParameterName))
                alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
							   "] = " & spParam.ParameterName))
			Next

			If alParams.Count > 0 Then

				strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))

			End If
			' The order matters: the filter is appended first and the ORDER BY last.
			strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "SpecieFastGrade")
                    End Using
                End Using
                scnConnection.Close()
            End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbSpecieFastGrade.Fill: " & _
				"Error retrieving data from table ""SpecieFastGrade"": " & _
				exError.Message, exError)
		End Try

	End Sub
#End Region ' FillSort.AspParamArray


#Region "FillLike.AspParamArray"
    ''' <summary>
    ''' LIKE variant of the parameter-array Fill: string values may carry wildcards, and other
    ''' values compare with '='.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSql As String	' Holds the SQL query
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            ' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add any parameters and create a where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
                                                    spParam.ParameterName))
                ' If the parameter is a string it should do a Like comparison.
                If TypeOf spParam.Value Is String Then
                    ' Same rule as GetDataSetLike: the String test on Value alone decides between
                    ' LIKE and '='.
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] LIKE " & spParam.ParameterName))
                Else
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] = " & spParam.ParameterName))
                End If
            Next

            If alParams.Count > 0 Then

                strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))

            End If

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' This connection is separate from any the caller holds, so it does not join a
                ' caller's transaction.
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "SpecieFastGrade")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & _
                exError.Message, exError)
        End Try

    End Sub
#End Region ' FillLike.AspParamArray

#Region "FillLikeSort.AspParamArray"
    ''' <summary>
    ''' Combines LIKE filtering with the validated sort, loading into the caller's DataSet on its
    ''' own connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSql As String	' Holds the SQL query
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            ' Set the Sql string
            strSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add any parameters and create a where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & _
                                                    spParam.ParameterName))
                ' If the parameter is a string it should do a Like comparison.
                If TypeOf spParam.Value Is String Then
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] LIKE " & spParam.ParameterName))
                Else
                    alParams.Add(("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                   "] = " & spParam.ParameterName))
                End If
            Next

            If alParams.Count > 0 Then

                strSql = String.Concat(strSql, " WHERE ", Microsoft.VisualBasic.Join(alParams.ToArray, " AND "))

            End If
            ' Example: value 'A%' for @fldGradeCode and sort 'fldSpecieCode' give '... WHERE
            ' [fldGradeCode] LIKE @fldGradeCode ORDER BY fldSpecieCode'.
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "SpecieFastGrade")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & _
                exError.Message, exError)
        End Try

    End Sub
#End Region ' FillLikeSort.AspParamArray



#End Region ' Fill

#Region "CheckOrderBy"
    ' Only column names, optionally bracketed or qualified, with ASC or DESC, separated by commas.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Each item is either a name of word characters or a bracketed name of word characters and
        ' spaces, optionally dotted into more parts, followed by an optional ASC or DESC. Example:
        ' ' fldSpecieCode DESC, [fldGradeCode] ' matches. 'fldSpecieCode + 1' and
        ' 'LEN(fldGradeCode)' do not, because '+', parentheses and quotes are outside the pattern.
        ' An empty or all-blank string fails because at least one name is required.
        Const strPattern As String = "^\s*(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?" & _
                                     "(\s*,\s*(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$"

        ' Nothing is tested first, so IsMatch never receives a null input. IgnoreCase lets 'asc'
        ' and 'Desc' pass. Names are checked only for shape, not existence, so an unknown column
        ' passes here and fails at the server.
        If strOrderBy Is Nothing OrElse _
           Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, strPattern, _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' For Nothing the message ends after the colon, because concatenating Nothing adds no
            ' text. Callers run this inside their own Try, so they see this exception wrapped in
            ' another ApplicationException.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If

        ' The accepted text is returned unchanged, surrounding whitespace included, and the
        ' callers paste it into the SQL as is.
        Return strOrderBy
    End Function
#End Region ' CheckOrderBy

End Class ' clsDbSpecieFastGrade
