' Reads rows of the GoodsReceivedDetails table on a connection and transaction supplied by the
' caller, and returns them as the typed row, table or dataset classes. Every reader runs the same
' ten-column SELECT. It can be narrowed by the composite key arguments, or by a WHERE clause built
' from caller SqlParameter objects, where each parameter's name without its @ names the column it
' filters. Methods whose names end in Sort append an ORDER BY clause, but only after
' CheckGoodsReceivedDetailsOrderBy has accepted the caller's text. ThreadAbortException passes
' through unchanged; any other failure, including the validation errors raised here, is rethrown
' as an ApplicationException carrying the original as its inner exception. Callers keep ownership
' of the connection and transaction, and none of these methods commits, rolls back or disposes
' them.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsReceivedDetails

#Region " Methods "

    ''' <summary>
    ''' Looks up one detail row by goods-received ID and product code, fills a typed table and
    ''' returns its first row cast to the typed row class. When nothing matches, execution leaves
    ''' the Using blocks and reaches the final Return Nothing, so callers must test for Nothing
    ''' rather than expect an exception. If several rows shared the pair, only the first in server
    ''' order would be returned.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldGoodsReceivedID As Long, _
        ByVal strfldProductCode As String _
        ) As clsDrGoodsReceivedDetails

        Try

            ' The key values travel as parameters rather than being concatenated into the text, so
            ' a product code containing quotes cannot change the statement.
            Dim strSQL As String = _
                "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails] " & _
                    "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"

            ' The command must be enlisted in stTransaction because SqlClient refuses to run a
            ' command on a connection with a pending local transaction unless the command carries
            ' that transaction. Enlisting also lets the read see rows this transaction has written
            ' but not yet committed.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds; a query still running after 30 seconds fails and
                ' reaches the general catch below.
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the .NET value, so the Long is sent as
                ' bigint and the String as nvarchar.
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtGoodsReceivedDetails As New clsDtGoodsReceivedDetails
                        ' Fill opens the connection itself if it is closed and restores that state
                        ' afterwards; an open connection is left open.
                        daAdapter.Fill(dtGoodsReceivedDetails)

                        If dtGoodsReceivedDetails.Rows.Count > 0 Then
                            Return CType(dtGoodsReceivedDetails.Rows(0), clsDrGoodsReceivedDetails)
                        End If
                    End Using
                End Using
            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            ' Rethrowing without wrapping keeps thread aborts recognisable by type to code further
            ' up the stack.
            Throw

        Catch ex As Exception
            ' Every other exception becomes an ApplicationException whose message puts the table
            ' name before the original message, with the original kept as InnerException so its
            ' stack trace and SQL error details are not lost.
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try

        ' Reached only when the query returned no rows.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns every row of the table with no filter and no ORDER BY, so row order is whatever the
    ''' server chooses and may change between calls. The table is created outside any Using block,
    ''' so the caller receives it undisposed and owns it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As clsDtGoodsReceivedDetails

        Try

            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtGoodsReceivedDetails As New clsDtGoodsReceivedDetails
                    daAdapter.Fill(dtGoodsReceivedDetails)

                    Return dtGoodsReceivedDetails
                End Using
            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same full read, ordered by caller-supplied text. ORDER BY cannot take parameters, so
    ''' strOrderBy is concatenated into the statement only after CheckGoodsReceivedDetailsOrderBy
    ''' has accepted it. A blank argument yields "ORDER BY (SELECT NULL)", which is valid SQL but
    ''' imposes no particular order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As clsDtGoodsReceivedDetails

        Try

            ' The validator runs while the SQL string is built, inside the Try, so a rejected sort
            ' order reaches the caller as an ApplicationException wrapping the validator's own
            ' ApplicationException.
            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails] " & _
                    "ORDER BY " & CheckGoodsReceivedDetailsOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtGoodsReceivedDetails As New clsDtGoodsReceivedDetails
                    daAdapter.Fill(dtGoodsReceivedDetails)

                    Return dtGoodsReceivedDetails
                End Using
            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtGoodsReceivedDetails

        Try

            Dim lstrWhereConditions As New List(Of String)

            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails]"

            For Each spParameter As SqlParameter In aspParams

                ' The leading @ is required because one name serves twice: as the placeholder in
                ' the SQL and, stripped, as the column name. This check is thrown inside the Try,
                ' so the general catch wraps it once more.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParameter.ParameterName)
                End If

                ' Trim removes @ from both ends of the name, so "@fldProductCode" becomes the
                ' column "[fldProductCode]". The name is not compared with the table's columns
                ' here, so an unknown name fails at the server when the query runs.
                lstrWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParameter.ParameterName)
            Next

            If lstrWhereConditions.Count > 0 Then
                ' Join is the Visual Basic string function; the conditions appear in the order the
                ' parameters were passed.
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The caller's own SqlParameter objects are attached, so the values bound are
                ' exactly those whose names produced the conditions above.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtGoodsReceivedDetails As New clsDtGoodsReceivedDetails
                    daAdapter.Fill(dtGoodsReceivedDetails)

                    Return dtGoodsReceivedDetails
                End Using
            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter with validated sorting; the ORDER BY is appended after the
    ''' optional WHERE, which is the clause order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtGoodsReceivedDetails

        Try

            Dim lstrWhereConditions As New List(Of String)

            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails]"

            For Each spParameter As SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParameter.ParameterName)
                End If

                lstrWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParameter.ParameterName)
            Next

            If lstrWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray, " AND ")
            End If

            ' Example: strOrderBy "fldGoodsReceivedBatchNo DESC" with one parameter
            ' @fldProductCode gives "... WHERE [fldProductCode] = @fldProductCode ORDER BY
            ' fldGoodsReceivedBatchNo DESC".
            strSQL &= " ORDER BY " & CheckGoodsReceivedDetailsOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtGoodsReceivedDetails As New clsDtGoodsReceivedDetails
                    daAdapter.Fill(dtGoodsReceivedDetails)

                    Return dtGoodsReceivedDetails
                End Using
            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtGoodsReceivedDetails

        Try

            Dim lstrWhereConditions As New List(Of String)

            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails]"

            ' Parameter names are validated and turned into columns by the same rules as the
            ' equality overload; only the operator chosen below differs.
            For Each spParameter As SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParameter.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on SqlDbType; a Value of
                ' Nothing fails TypeOf ... Is String and takes the "=" branch. A string with no
                ' wildcard acts as an exact match, except for characters such as _ and [ that LIKE
                ' treats as pattern syntax.
                If TypeOf spParameter.Value Is String Then
                    lstrWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParameter.ParameterName)
                Else
                    lstrWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParameter.ParameterName)
                End If

            Next

            If lstrWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtGoodsReceivedDetails As New clsDtGoodsReceivedDetails
                    daAdapter.Fill(dtGoodsReceivedDetails)

                    Return dtGoodsReceivedDetails
                End Using
            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Wildcard filtering plus validated ordering; the conditions are built exactly as in
    ''' GetDataTableLike before the ORDER BY is appended.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtGoodsReceivedDetails

        Try

            Dim lstrWhereConditions As New List(Of String)

            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails]"

            For Each spParameter As SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParameter.ParameterName)
                End If

                ' Same type test as GetDataTableLike: strings use LIKE and every other value uses
                ' "=".
                If TypeOf spParameter.Value Is String Then
                    lstrWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParameter.ParameterName)
                Else
                    lstrWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParameter.ParameterName)
                End If

            Next

            If lstrWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray, " AND ")
            End If

            ' The sort terms follow the WHERE clause, and an empty parameter list still yields a
            ' valid statement with ORDER BY directly after FROM.
            strSQL &= " ORDER BY " & CheckGoodsReceivedDetailsOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtGoodsReceivedDetails As New clsDtGoodsReceivedDetails
                    daAdapter.Fill(dtGoodsReceivedDetails)

                    Return dtGoodsReceivedDetails
                End Using
            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the key lookup as a whole table instead of a single row, so a missing row yields an
    ''' empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldGoodsReceivedID As Long, _
        ByVal strfldProductCode As String _
        ) As clsDtGoodsReceivedDetails

        Try

            Dim strSQL As String = _
                "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails] " & _
                    "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtGoodsReceivedDetails As New clsDtGoodsReceivedDetails
                    daAdapter.Fill(dtGoodsReceivedDetails)
                    Return dtGoodsReceivedDetails
                End Using

            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldGoodsReceivedID As Long, _
        ByVal strfldProductCode As String _
        ) As clsDtGoodsReceivedDetails

        Try

            ' Only the validated sort text is concatenated; the key conditions stay fixed text
            ' bound to the two parameters.
            Dim strSQL As String = _
                "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails] " & _
                    "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode " & _
                    "ORDER BY " & CheckGoodsReceivedDetailsOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtGoodsReceivedDetails As New clsDtGoodsReceivedDetails
                    daAdapter.Fill(dtGoodsReceivedDetails)
                    Return dtGoodsReceivedDetails
                End Using

            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row into the typed dataset rather than a bare table, with no filter and no
    ''' guaranteed order.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As clsDsGoodsReceivedDetails

        Try

            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsGoodsReceivedDetails As New clsDsGoodsReceivedDetails
                    ' Naming the target "GoodsReceivedDetails" makes Fill load the dataset's table
                    ' of that name; without it the adapter would map results to a table named
                    ' "Table".
                    daAdapter.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")
                    Return dsGoodsReceivedDetails
                End Using

            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset form of the sorted full read; the sort text goes through the same validation before
    ''' concatenation.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As clsDsGoodsReceivedDetails

        Try

            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails] " & _
                    "ORDER BY " & CheckGoodsReceivedDetailsOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsGoodsReceivedDetails As New clsDsGoodsReceivedDetails
                    daAdapter.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")
                    Return dsGoodsReceivedDetails
                End Using

            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset form of the equality filter; parameters become conditions exactly as in the
    ''' table-returning overload, and an empty list returns all rows.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsGoodsReceivedDetails

        Try

            Dim lstrWhereConditions As New List(Of String)

            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails]"

            For Each spParameter As SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParameter.ParameterName)
                End If

                lstrWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParameter.ParameterName)
            Next

            If lstrWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsGoodsReceivedDetails As New clsDsGoodsReceivedDetails
                    daAdapter.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")
                    Return dsGoodsReceivedDetails
                End Using

            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset form combining the equality filter with validated sorting, ORDER BY placed after any
    ''' WHERE.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsGoodsReceivedDetails

        Try

            Dim lstrWhereConditions As New List(Of String)

            Dim strSQL As String = _
                    "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], " & _
                    "[fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], " & _
                    "[fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                    "FROM [GoodsReceivedDetails]"

            For Each spParameter As SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParameter.ParameterName)
                End If

                lstrWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParameter.ParameterName)
            Next

            If lstrWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & CheckGoodsReceivedDetailsOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsGoodsReceivedDetails As New clsDsGoodsReceivedDetails
                    daAdapter.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")
                    Return dsGoodsReceivedDetails
                End Using

            End Using

        Catch geExcept As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table """ & _
                "GoodsReceivedDetails" & _
                """: " & ex.Message, ex)
        End Try
    End Function

    ' Accepts only known column names of the table, each optionally followed by ASC or DESC.
    Private Shared Function CheckGoodsReceivedDetailsOrderBy(ByVal strOrderBy As String) As String

        ' Callers always append the ORDER BY keyword, so blank input still needs an expression
        ' after it; "(SELECT NULL)" satisfies the syntax without choosing an order.
        If String.IsNullOrWhiteSpace(strOrderBy) Then
            Return "(SELECT NULL)"
        End If

        ' These are the columns the SELECT returns; a column must appear here to be sortable.
        Dim astrColumns() As String = {"fldGoodsReceivedID", "fldProductCode", "fldGoodsReceivedWeight", _
            "fldGoodsReceivedQty", "fldGoodsReceivedType", "fldGoodsReceivedItemProcessed", _
            "fldGoodsReceivedBatchNo", "fldGoodsReceivedUsedBy", "fldGoodsReceivedTemp", "fldGoodsReceivedItemNote"}

        ' Each comma-separated term is checked separately; a trailing comma or ",," produces an
        ' empty term, which fails below.
        For Each strTerm As String In strOrderBy.Split(","c)

            ' A Nothing separator array splits on any whitespace, and RemoveEmptyEntries drops
            ' runs of spaces, so " fldProductCode   ASC " yields exactly two words.
            Dim astrWords() As String = strTerm.Split(CType(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries)

            If astrWords.Length = 0 Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strColumn As String = astrWords(0)
            ' One pair of square brackets is stripped so that "[fldProductCode]" is compared as
            ' fldProductCode; the Length > 2 test stops "[]" from becoming an empty name.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            Dim blnKnownColumn As Boolean = False
            For Each strKnown As String In astrColumns
                ' Matching ignores case, so "FLDPRODUCTCODE" is accepted as a known column.
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    blnKnownColumn = True
                    Exit For
                End If
            Next

            ' A term is a single column word, or exactly two words ending in ASC or DESC; three or
            ' more words, such as "fldProductCode DESC NULLS", are rejected.
            Dim blnValidDirection As Boolean = (astrWords.Length = 1) OrElse _
                (astrWords.Length = 2 AndAlso _
                    (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                     String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)))

            ' One bad term rejects the whole string, and the message quotes the full input rather
            ' than the offending term.
            If Not blnKnownColumn OrElse Not blnValidDirection Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The original text is returned rather than a rebuilt one, so its spacing, case and
        ' brackets reach the SQL unchanged. Only text whose every term passed gets here:
        ' "[fldGoodsReceivedQty] desc, fldProductCode" passes both terms and comes back as given.
        Return strOrderBy
    End Function
#End Region

End Class
