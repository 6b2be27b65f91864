Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatch
    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns the first clsDrBatch row from table "Batch".
    '  at least one parameter must be specified.
    ' LIKE is used in the generated WHERE clause
    ' </summary>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    ' <param name="aspParams">Array of SqlParameters</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDrBatch
        ' Stays Nothing unless a row matches. Failures never return Nothing, they throw.
        GetDataRowLike = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
            For Each spParam In aspParams
                ' The parameter name also serves as the column name: "@fldBatchNo" yields
                ' "[fldBatchNo] LIKE @fldBatchNo". It must name an existing column of Batch, or
                ' the server rejects the statement. Trim removes '@' from both ends of the name,
                ' not just the front. This check throws inside the Try, so callers receive it
                ' wrapped in a second ApplicationException.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    ' String values are compared with LIKE, so any % or _ inside them acts as a
                    ' wildcard. The caller supplies wildcards, for example "BX%". Values of every
                    ' other type, DBNull included, take the "=" branch below.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam
            ' With an empty parameter array no WHERE is added, and the query reads every row of
            ' Batch.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' When stTransaction is given it must belong to scConnection. If scConnection has a
            ' pending local transaction, the command must be given that transaction or execution
            ' fails.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query still running after 30 s fails with a
                ' SqlException, which the handler below wraps.
                scmCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects join this command's collection. A
                ' parameter still held by another command's collection makes AddRange throw, so
                ' build fresh instances for each call.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    Using dtTable As New clsDtBatch
                        ' Fill opens scConnection if it is closed and closes it again afterwards.
                        ' A connection that was already open is left open.
                        sdaDataAdaptor.Fill(dtTable)
                        ' There is no ORDER BY, so when several rows match, which one arrives
                        ' first is up to the server. Only that row is kept, and the result stays
                        ' Nothing when nothing matches.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtTable.Rows(0), clsDrBatch)
                        End If
                    End Using
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it keeps its own type instead of being wrapped
            ' by the general handler below.
            Throw
        Catch ex As Exception
            ' Every other failure, the '@' check included, reaches callers as an
            ' ApplicationException with the original as InnerException.
            Throw New ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataRowLike


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns the clsDrBatch row from table "Batch" with the given key.
    ' </summary>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    ' <param name="lngfldBatchID">Required value for column Batch.fldBatchID.</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction _
      , lngfldBatchID As Long) As clsDrBatch
        ' Stays Nothing when no row has the ID, so callers must test for Nothing before use.
        GetDataRow = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
             "FROM [Batch] " & _
             "WHERE [fldBatchID] = @fldBatchID"

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The Long argument makes this a bigint parameter.
                scmCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    Using dtTable As New clsDtBatch
                        sdaDataAdaptor.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first row is returned. Nothing means no row has this ID.
                            GetDataRow = CType(dtTable.Rows(0), clsDrBatch)
                        End If
                    End Using
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataRow


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDtBatch data table containing all rows from table "Batch".
    ' </summary>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction _
    ) As clsDtBatch
        GetDataTable = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
             "FROM [Batch]"

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataTable = New clsDtBatch
                    ' A new table is made on every call. It may be empty but is never Nothing when
                    ' Fill succeeds.
                    sdaDataAdaptor.Fill(GetDataTable)
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDtBatch data table containing all rows from table "Batch", sorted.
    ' </summary>
    ' <param name="strOrderBy">The value to be provided to an ORDER BY clause</param>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction _
    ) As clsDtBatch
        GetDataTableSort = Nothing
        Try
            Dim strSQL As String

            ' The sort text is joined into the SQL as written, not passed as a parameter, so this
            ' pattern decides what can reach the statement. Only column names, each with an
            ' optional ASC or DESC, are allowed. For example, "[fldBatchDate] DESC, fldBatchNo"
            ' passes, while any quote, semicolon, dash or parenthesis throws. A Nothing value
            ' skips the check.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
             "FROM [Batch] " & _
             "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataTableSort = New clsDtBatch
                    sdaDataAdaptor.Fill(GetDataTableSort)
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTableSort

    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDtBatch data table containing rows from table "Batch".
    '  at least one parameter must be specified
    ' </summary>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    ' <param name="aspParams">Array of SqlParameters</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtBatch
        GetDataTable = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
            ' Each parameter adds one condition, and all of them are joined with AND. Two
            ' parameters with the same name give a duplicate name that the server rejects.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Unlike the Like variants, every value, strings included, is compared with "=",
                ' so % and _ match only themselves.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataTable = New clsDtBatch
                    ' An empty table means no row met every condition.
                    sdaDataAdaptor.Fill(GetDataTable)
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDtBatch data table containing rows from table "Batch".
    '  at least one parameter must be specified
    ' </summary>
    ' <param name="strOrderBy">The value to be provided to an ORDER BY clause</param>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    ' <param name="aspParams">Array of SqlParameters</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction _
      , ByVal ParamArray aspParams As SqlParameter()) As clsDtBatch
        GetDataTableSort = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' This runs after the WHERE is built but before any command exists, so a rejected
            ' clause never reaches the server. It uses the same character rules as the sort-only
            ' overload.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' ORDER BY is appended last because it must follow the WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The names added to the collection must match the "@name" text placed in the
                ' WHERE above, which holds because both come from the same objects.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataTableSort = New clsDtBatch
                    sdaDataAdaptor.Fill(GetDataTableSort)
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort

    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDtBatch data table containing rows from table "Batch".
    '  at least one parameter must be specified
    ' LIKE is used in the generated WHERE clause
    ' </summary>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    ' <param name="aspParams">Array of SqlParameters</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtBatch
        GetDataTableLike = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same rule as the single-row Like search: strings use LIKE and other types use
                ' "=".
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam
            ' No parameters means no filter and every row comes back.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataTableLike = New clsDtBatch
                    sdaDataAdaptor.Fill(GetDataTableLike)
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableLike


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDtBatch data table containing rows from table "Batch".
    '  at least one parameter must be specified
    ' LIKE is used in the generated WHERE clause
    ' </summary>
    ' <param name="strOrderBy">The value to be provided to an ORDER BY clause</param>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    ' <param name="aspParams">Array of SqlParameters</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction _
      , ByVal ParamArray aspParams As SqlParameter()) As clsDtBatch
        GetDataTableLikeSort = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String parameters use LIKE, all others "="; the sort text is checked and
                ' appended only after this loop.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Same character rules as the other sort overloads; a Nothing value is not checked.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The parameters become part of this command's collection, so reuse them in
                ' another command only after building new ones.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataTableLikeSort = New clsDtBatch
                    sdaDataAdaptor.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableLikeSort

    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDtBatch data table containing rows from table "Batch".
    '  at least one parameter must be specified.
    ' </summary>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    ' <param name="lngfldBatchID">Required value for column Batch.fldBatchID.</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction _
         , lngfldBatchID As Long) As clsDtBatch
        GetDataTable = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
             "FROM [Batch] " & _
             "WHERE [fldBatchID] = @fldBatchID"

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The result is a table rather than a single row; callers get an empty table, not
                ' Nothing, when the ID is absent.
                scmCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataTable = New clsDtBatch
                    sdaDataAdaptor.Fill(GetDataTable)
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDtBatch data table containing rows from table "Batch".
    '  at least one parameter must be specified.
    ' </summary>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction _
  , lngfldBatchID As Long) As clsDtBatch
        GetDataTableSort = Nothing
        Try
            Dim strSQL As String

            ' The sort text is checked before the SELECT is built, with the same allowed
            ' characters as the other overloads.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
             "FROM [Batch] " & _
             "WHERE [fldBatchID] = @fldBatchID ORDER BY " + OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Only the key is parameterised; the sort text was already checked above.
                scmCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataTableSort = New clsDtBatch
                    sdaDataAdaptor.Fill(GetDataTableSort)
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDsBatch data set containing rows from table "Batch".
    '
    '  WARNING this method, in conjunction with clsBatch.Update method used with caution
    '    it is possible to cause dupication of your data.
    '
    '  ie 10,000 rows + 10,000 rows fetched by this method + update by dataset !!! =  40,000
    '     10,000 rows
    '</summary>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    '----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsBatch
        GetDataSet = Nothing
        Try
            Dim strSQL As String

            ' All rows are read with no filter, so the whole table is loaded into memory.
            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    ' A new data set is created on each call, so rows never pile onto an earlier
                    ' result.
                    GetDataSet = New clsDsBatch
                    ' Rows go into the data set's table named "Batch". If the typed set had no
                    ' table by that name, Fill would add a new untyped one instead.
                    sdaDataAdaptor.Fill(GetDataSet, "Batch")
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDsBatch data set containing rows from table "Batch".
    '
    '  WARNING this method, in conjunction with clsBatch.Update method used with caution
    '    it is possible to cause dupication of your data.
    '
    '  ie 10,000 rows + 10,000 rows fetched by this method + update by dataset !!! =  40,000
    '     10,000 rows
    '</summary>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    '----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsBatch
        GetDataSetSort = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            ' The check runs after the SELECT text is built but still before any command exists.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The sort text is appended as checked; brackets allow column names such as
            ' [fldBatchDate].
            strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsDsBatch
                    ' Filled into the "Batch" table of a new typed set, in the order given by
                    ' strOrderBy.
                    sdaDataAdaptor.Fill(GetDataSetSort, "Batch")
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDsBatch data set containing rows from table "Batch".
    '  at least one parameter must be specified
    ' </summary>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    ' <param name="aspParams">Array of SqlParameters</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsBatch
        GetDataSet = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
            ' Exact-match filtering only: strings are compared with "=", not LIKE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam
            If lstWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must meet all of them. An empty
                ' parameter array returns the whole table.
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsBatch
                    ' The filtered rows go into the typed set's "Batch" table.
                    sdaDataAdaptor.Fill(GetDataSet, "Batch")
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet


    '---------------------------------------------------------------------------
    ' <summary>
    ' Returns a clsDsBatch data set containing rows from table "Batch".
    '  at least one parameter must be specified
    ' </summary>
    ' <param name="strOrderBy">The value to be provided to an ORDER BY clause</param>
    ' <param name="scConnection">The connection to be used</param>
    ' <param name="stTransaction">The transaction to be used or null if transactions are not to be used.</param>
    ' <param name="aspParams">Array of SqlParameters</param>
    '---------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsBatch
        GetDataSetSort = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Checked after the WHERE is built and before the command, with the same allowed
            ' characters as elsewhere.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' These are the caller's objects; one still held by another command's collection
                ' makes AddRange throw.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsDsBatch
                    ' The result is ordered as requested and filtered by every parameter.
                    sdaDataAdaptor.Fill(GetDataSetSort, "Batch")
                End Using
            End Using

        Catch xcp As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort


End Class
