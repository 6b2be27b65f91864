' Reads rows of the PosTillCountDenominations table (DenominationID, Name, Value, SortIndex) into
' the typed table and data set classes. The Get methods run inside a connection and transaction
' the caller supplies, while the Fill methods open their own connection from
' Connection.PcsConnectionString and use no transaction. Every method builds one SELECT over the
' same fixed column list and adds an optional WHERE, taken from a DenominationID argument or from
' the names of caller-supplied SqlParameters. Sort variants then add an ORDER BY from OrderByTerm,
' and the Like variants compare string values with LIKE. Failures reach the caller as
' ApplicationException with the original exception kept as InnerException; ThreadAbortException is
' the exception that passes through unwrapped.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosTillCountDenominations

#Region " Public Methods "

    ''' <summary>
    ''' Retrieve a table containing a single record
    ''' </summary>
    ''' <param name="intDenominationID">
    ''' Filter argument for [DenominationID]
    ''' </param>
    Friend Shared Overloads Function GetDataTable( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intDenominationID As Integer) _
      As clsDtPosTillCountDenominations
        ' Assigned only inside the Try. Every Catch branch throws, so the Return below is reached
        ' only after a successful Fill.
        Dim dtDataTable As clsDtPosTillCountDenominations

        Try
            ' The key is sent as a parameter and not concatenated into the text. An ID that
            ' matches no row yields an empty table rather than an error.
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"

            Using cmdSelect As New SqlCommand( _
            strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Integer argument, so the parameter is
                ' sent as an int.
                cmdSelect.Parameters.AddWithValue("@DenominationID", intDenominationID)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' A new typed table is created on each call, so the result never carries rows
                    ' from an earlier call.
                    dtDataTable = New clsDtPosTillCountDenominations()

                    ' The connection and transaction belong to the caller; this method neither
                    ' opens, commits nor closes them. The command must be bound to the caller's
                    ' transaction because SqlClient refuses to run a command on a connection that
                    ' has a pending transaction the command is not enlisted in.
                    adpTableAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as-is so it is not caught by the general handler
            ' below and wrapped as an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended so the
            ' caller sees both the table name and the cause in one string.
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        ' Returns the filled table. It holds one row when the ID exists and no rows otherwise.
        Return dtDataTable

    End Function

    ''' <summary>
    ''' Retrieve a table containing a single record. 
    ''' </summary>
    ''' <param name="intDenominationID">
    ''' Filter argument for [DenominationID]
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The requested sort order of the retrieved records
    ''' </param>
    Friend Shared Overloads Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intDenominationID As Integer) _
      As clsDtPosTillCountDenominations
        ' Same flow as GetDataTable, with an ORDER BY clause added after the WHERE filter.
        Dim dtDataTable As clsDtPosTillCountDenominations

        Try
            ' strOrderBy is appended as written, so it must be a valid ORDER BY list over the
            ' selected columns, e.g. "[SortIndex], [Name] DESC".
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand( _
            strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                ' With a single-row key filter the ORDER BY has little effect on the result, but
                ' OrderByTerm's text must still be valid SQL or the query fails.
                cmdSelect.Parameters.AddWithValue("@DenominationID", intDenominationID)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dtDataTable = New clsDtPosTillCountDenominations()

                    adpTableAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dtDataTable

    End Function

    ''' <summary>
    ''' Retrieve a data set containing all records
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction) As clsDsPosTillCountDenominations
        ' Unlike GetDataTable, this returns the whole typed data set, with the rows placed in its
        ' PosTillCountDenominations table.
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            ' No WHERE clause, so every row of the table is read. An empty table gives a data set
            ' whose table has zero rows.
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' A fresh data set per call, so repeated calls never accumulate rows.
                    dsDataSet = New clsDsPosTillCountDenominations()

                    ' The table name argument makes the adapter load the result into the
                    ' PosTillCountDenominations table of the data set, creating that table if it
                    ' does not exist.
                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped the same way as the other methods, keeping the inner exception.
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Retrieve a data set containing all records
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The requested sort order of the retrieved records
    ''' </param>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction) _
      As clsDsPosTillCountDenominations
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            ' OrderByTerm's result is appended directly after ORDER BY, so whatever it returns
            ' becomes part of the SQL text.
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dsDataSet = New clsDsPosTillCountDenominations()

                    ' Rows are added to the table in the order the query returned them.
                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Retrieve a data set using the columns as arguments
    ''' </summary>
    ''' <param name="aspParams">
    ''' Array of parameters set to filter the data retrieved
    ''' </param>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPosTillCountDenominations
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String
            ' Collects one condition per parameter. The conditions are joined into the WHERE
            ' clause only after every parameter name has passed the check.
            Dim lstParams As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            ' Each parameter name also names the column to filter. For example, "@SortIndex" with
            ' value 3 becomes "[SortIndex] = @SortIndex", and the value itself still travels as a
            ' parameter.
            For Each splParam As SqlParameter In aspParams
                ' This ApplicationException is thrown inside the Try, so the general Catch wraps
                ' it again. The caller receives the outer "Error retrieving data" message with
                ' this one also present as InnerException.
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                Else
                    ' Trim removes the '@' to leave the bare column name, which is placed in
                    ' brackets while the original name stays as the placeholder.
                    lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                End If
            Next splParam

            ' With no parameters, no WHERE is added and all rows are returned. For example,
            ' passing "@Name" and "@SortIndex" gives "WHERE [Name] = @Name AND [SortIndex] =
            ' @SortIndex", so a row must match every filter.
            If lstParams.Count > 0 Then
                ' Join here is the Visual Basic string function, which puts " AND " only between
                ' items and never at the ends.
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                ' The parameter objects themselves are added to this command, so the placeholders
                ' built above bind to the caller's values by name.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dsDataSet = New clsDsPosTillCountDenominations()

                    ' A filter that matches nothing leaves the table empty rather than raising an
                    ' error.
                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Covers failures from the name check, from building the command and from the query
            ' itself.
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Retrieve a data set using the columns as arguments and sorted
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The requested sort order of the retrieved records
    ''' </param>
    ''' <param name="aspParams">
    ''' Array of parameters set to filter the data retrieved
    ''' </param>
    Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsPosTillCountDenominations
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String
            Dim lstParams As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            ' Builds the same WHERE clause as the unsorted parameter overload.
            For Each splParam As SqlParameter In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                Else
                    lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause because SQL requires ORDER BY to follow it. With no
            ' filters the text reads "SELECT ... FROM [PosTillCountDenominations] ORDER BY ...".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                ' Parameters are attached only after the SQL text is complete. The command text
                ' and the parameter set must agree on every placeholder name.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dsDataSet = New clsDsPosTillCountDenominations()

                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Retrieve a data set using the columns as arguments
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) _
    As clsDsPosTillCountDenominations
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String
            Dim lstParams As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            For Each splParam As SqlParameter In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                Else
                    ' The comparison is chosen from the runtime type of the parameter's Value and
                    ' not from its DbType. A parameter whose Value is an Integer or DBNull gets
                    ' "=".
                    If TypeOf splParam.Value Is String Then
                        ' LIKE uses the caller's wildcards as given; nothing adds '%' here. For
                        ' example, "@Name" with value "Euro%" matches names starting with "Euro",
                        ' while "Euro" alone matches only that exact text, subject to the column's
                        ' collation.
                        lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] LIKE " & splParam.ParameterName)
                    Else
                        ' Non-string values keep the exact equality used by the plain overloads.
                        lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                    End If
                End If
            Next splParam

            ' Conditions of both kinds can be mixed, for example "[Name] LIKE @Name AND
            ' [SortIndex] = @SortIndex".
            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dsDataSet = New clsDsPosTillCountDenominations()

                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Retrieve a data set using the columns as arguments and sorted
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The requested sort order of the retrieved records
    ''' </param>
    Friend Shared Function GetDataSetLikeSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) _
    As clsDsPosTillCountDenominations
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String
            Dim lstParams As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            For Each splParam As SqlParameter In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                Else
                    ' Uses the same LIKE-or-equals choice as GetDataSetLike, so the returned rows
                    ' are the same, only sorted.
                    If TypeOf splParam.Value Is String Then
                        lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] LIKE " & splParam.ParameterName)
                    Else
                        lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                    End If
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' The sort is applied after the mixed LIKE and equality conditions.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dsDataSet = New clsDsPosTillCountDenominations()

                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Retrieve a data set for one single record
    ''' </summary>
    ''' <param name="intDenominationID">
    ''' Filter argument for [DenominationID]
    ''' </param>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intDenominationID As Integer) _
      As clsDsPosTillCountDenominations
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String

            ' Returns the same single-key result as GetDataTable, but inside the typed data set
            ' instead of as a bare table.
            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddWithValue("@DenominationID", intDenominationID)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dsDataSet = New clsDsPosTillCountDenominations()

                    ' The loaded table is reached through the data set under the name
                    ' PosTillCountDenominations.
                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Retrieve one single record
    ''' </summary>
    ''' <param name="intDenominationID">
    ''' Filter argument for [DenominationID]
    ''' </param>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intDenominationID As Integer) _
      As clsDsPosTillCountDenominations
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String

            ' The query text is the same as the keyed GetDataSet. Only the method name and the
            ' error text differ.
            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddWithValue("@DenominationID", intDenominationID)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dsDataSet = New clsDsPosTillCountDenominations()

                    ' The row, if one exists, is placed in the data set's
                    ' PosTillCountDenominations table. A missing ID leaves that table empty, and
                    ' the data set is still returned.
                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The error message names GetRecord, so failures from this overload can be told apart
            ' from the GetDataSet ones.
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetRecord: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Retrieve one single record using the columns as arguments
    ''' </summary>
    ''' <param name="aspParams">
    ''' Array of parameters set to filter the record retrieved
    ''' </param>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPosTillCountDenominations
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String
            Dim lstParams As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            ' Nothing in this overload limits the result to one row. If the filters match several
            ' rows, all of them are loaded, and no parameters means the whole table.
            For Each splParam As SqlParameter In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                Else
                    lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dsDataSet = New clsDsPosTillCountDenominations()

                    ' The caller decides which of the possibly several rows to use.
                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetRecord: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Retrieve one single record using the columns as arguments
    ''' </summary>
    ''' <param name="aspParams">
    ''' Array of parameters set to filter the record retrieved
    ''' </param>
    Friend Shared Function GetRecordLike( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) _
    As clsDsPosTillCountDenominations
        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String
            Dim lstParams As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            For Each splParam As SqlParameter In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                Else
                    ' Same LIKE-or-equals choice as GetDataSetLike, applied per parameter.
                    If TypeOf splParam.Value Is String Then
                        lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] LIKE " & splParam.ParameterName)
                    Else
                        lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                    End If
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand( _
                strSql, scConnection, stTransaction)
                ' Seconds until timeout before throwing an exception
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    dsDataSet = New clsDsPosTillCountDenominations()

                    ' With a wildcard pattern, several rows can be returned despite the method's
                    ' name.
                    adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetRecord: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Fill a data set with all records
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Dataset to be filled.
    ''' </param>
    Friend Shared Sub Fill( _
    ByVal dsDataSet As DataSet)

        Try
            ' The Fill methods load into a DataSet the caller passes in and return nothing. The
            ' data set may be typed or untyped.
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            ' A new connection is created for each call, so no transaction is involved and the
            ' read is not part of any caller's unit of work.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Opened explicitly so the adapter runs on an already open connection. The Using
                ' block disposes of it even when Fill throws.
                scConnection.Open()

                Using cmdSelect As New SqlCommand( _
                    strSql, scConnection)
                    ' Seconds until timeout before throwing an exception
                    cmdSelect.CommandTimeout = 30

                    Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                        ' Rows are added to the caller's PosTillCountDenominations table, which is
                        ' created if absent. If the table already has rows, they are not removed
                        ' first, and with a primary key defined, rows with matching keys are
                        ' refreshed instead of duplicated.
                        adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                    End Using
                End Using

                ' Closes on the normal path; the surrounding Using also releases the connection on
                ' the error path.
                scConnection.Close()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Connection failures, such as a bad connection string or an unreachable server, are
            ' wrapped here as well.
            Throw New ApplicationException("clsDbPosTillCountDenominations.Fill: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a data set with all records and sorted
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Dataset to be filled.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The requested sort order of the retrieved records
    ''' </param>
    Friend Shared Sub FillSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String)

        Try
            ' The ORDER BY text is built before the connection is opened, so an exception from
            ' OrderByTerm fails the call without touching the database.
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlCommand( _
                    strSql, scConnection)
                    ' Seconds until timeout before throwing an exception
                    cmdSelect.CommandTimeout = 30

                    Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                        adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                    End Using
                End Using

                ' Same connection lifetime as Fill: one connection per call, closed here and
                ' disposed by Using.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.Fill: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a data set with all records using the columns as arguments
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Dataset to be filled.
    ''' </param>
    ''' <param name="aspParams">
    ''' Array of parameters set to filter the records retrieved
    ''' </param>
    Friend Shared Sub Fill( _
     ByVal dsDataSet As DataSet, _
     ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim lstParams As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            ' The parameter names are checked and the WHERE clause is built before any connection
            ' is opened. A name without '@' therefore fails without a database round trip.
            For Each splParam As SqlParameter In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                Else
                    lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Opens its own connection even when parameters are given, so these filtered reads
            ' also run outside any transaction.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlCommand( _
                    strSql, scConnection)
                    ' Seconds until timeout before throwing an exception
                    cmdSelect.CommandTimeout = 30

                    ' Binds the caller's parameters by name to the placeholders in the WHERE
                    ' clause.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                        adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.Fill: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a data set with all records using the columns as arguments and sorted
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Dataset to be filled.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The requested sort order of the retrieved records
    ''' </param>
    ''' <param name="aspParams">
    ''' Array of parameters set to filter the records retrieved
    ''' </param>
    Friend Shared Sub FillSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim lstParams As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            For Each splParam As SqlParameter In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                Else
                    lstParams.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Added after the WHERE clause and before the connection is opened.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlCommand( _
                    strSql, scConnection)
                    ' Seconds until timeout before throwing an exception
                    cmdSelect.CommandTimeout = 30

                    ' Both the filters and the sort are already in the text, so only the parameter
                    ' values are still to be supplied.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                        ' Filtered, sorted rows are added to the caller's data set. Repeated calls
                        ' on the same data set keep adding to the same table unless the caller
                        ' clears it.
                        adpTableAdapter.Fill(dsDataSet, "PosTillCountDenominations")

                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.Fill: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
