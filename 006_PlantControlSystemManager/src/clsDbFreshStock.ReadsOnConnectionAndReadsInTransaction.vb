' Reads rows of the FreshStock table into the typed clsDsFreshStock, clsDtFreshStock and
' clsDrFreshStock containers, with each method building one SELECT over the same eight columns and
' running it through a SqlDataAdapter. Filtered overloads turn each caller's SqlParameter into a
' WHERE term named after the parameter itself and join the terms with AND, while the Like variants
' compare string values with LIKE instead of =. The Sort variants append an ORDER BY that
' ValidateOrderBy must accept first. GetRecord and GetRecordLike use only a connection; every
' other reading method enlists its command in the supplied transaction. Any failure other than a
' thread abort reaches the caller as an ApplicationException whose message names the FreshStock
' table and carries the original error inside.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbFreshStock

#Region " Public Members - Retrieve Records "

    ''' <summary>
    ''' Returns a new typed dataset whose FreshStock table holds every row matching all the given
    ''' parameters as equality tests, or the whole table when none are passed. The command has no
    ''' transaction, and SqlClient refuses such a command while a local transaction is pending on
    ''' the connection, so use the overloads taking a SqlTransaction in that case.
    ''' </summary>
    Friend Shared Function GetRecord( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams As SqlParameter() _
      ) As clsDsFreshStock

        Try

            Dim strSql As String
            Dim aryFilter As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            ' Every method repeats this same eight-column list, so a column added to FreshStock is
            ' read only after it is added to each of these strings.
            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            For Each spParam In aspParams

                ' The parameter name serves as both the column name and the placeholder, so it
                ' must start with '@'. This exception is raised inside the Try, so the Catch below
                ' wraps it like any other failure.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trimming '@' from both ends turns a parameter named @fldProductCode into the
                ' term [fldProductCode] = @fldProductCode, so each parameter name must match a
                ' FreshStock column exactly.
                aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' With no parameters the list is empty and the query stays unfiltered. Two parameters
            ' give, for example, WHERE [fldOperatorCode] = @fldOperatorCode AND
            ' [fldFreshStockState] = @fldFreshStockState.
            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            ' Disposing the command and adapter does not close the connection. Fill opens a closed
            ' connection itself and closes it again afterwards, but it leaves an already open
            ' connection open.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' SqlClient abandons the query after thirty seconds, and the resulting
                ' SqlException is wrapped by the Catch below.
                scCommand.CommandTimeout = 30

                ' These are the caller's own SqlParameter objects. A SqlParameter can belong to
                ' only one command's collection, so the same instances cannot be passed to a
                ' second call unless they are removed from this one first.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The result is assigned before Fill so that the dataset Fill loads is the one
                    ' returned; if Fill throws, the caller gets the wrapped exception instead.
                    GetRecord = New clsDsFreshStock

                    ' Naming the table FreshStock loads the rows into the dataset's table of that
                    ' name rather than a new adapter-named table.
                    sdaAdapter.Fill(GetRecord, "FreshStock")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged, so it is not wrapped and code that tests
            ' for it still sees it.
            Throw
        Catch ex As Exception
            ' Every other failure, including the missing '@' check above, becomes an
            ' ApplicationException with the original exception kept as InnerException.
            Throw New System.ApplicationException("clsDbFreshStock.GetRecord: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetRecord, except that parameters whose Value is a String are compared with LIKE.
    ''' Callers pass patterns such as 'AB%' to match prefixes, and a value with no wildcard acts as
    ''' an ordinary comparison.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams As SqlParameter() _
      ) As clsDsFreshStock

        Try

            Dim strSql As String
            Dim aryFilter As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on its SqlDbType. A Long 5
                ' gives [fldFreshStockTypeID] = @fldFreshStockTypeID, while the string 'AB%' gives
                ' [fldProductCode] LIKE @fldProductCode. DBNull.Value and Nothing are not Strings,
                ' so they take the equality branch.
                If TypeOf (spParam.Value) Is String Then
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsFreshStock

                    sdaAdapter.Fill(GetRecordLike, "FreshStock")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetRecord: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Public Members - Retrieve clsDrFreshStock (single) "

    ''' <summary>
    ''' Returns the first row of the whole unfiltered table as a typed row, or Nothing when the
    ''' table is empty. With no ORDER BY, the server decides which row comes first, so the result is
    ''' predictable only when the table holds a single row.
    ''' </summary>
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction _
      ) As clsDrFreshStock

        ' Set first so that an empty result falls through to Nothing without a separate branch.
        GetDataRow = Nothing

        Try

            Dim strSql As String

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            ' The transaction must be the one pending on scConnection, or Nothing when none is
            ' pending; SqlClient rejects a mismatch when the command runs.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtFreshStock As New clsDtFreshStock

                        sdaAdapter.Fill(dtFreshStock)

                        If dtFreshStock.Rows.Count > 0 Then
                            ' Only the first row is kept; any further rows are discarded along
                            ' with the table.
                            GetDataRow = dtFreshStock.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataRow: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered single-row read that builds its equality terms the same way GetRecord does, but
    ''' inside the given transaction. It returns only the first match or Nothing, so a filter on a
    ''' non-unique column picks one of several rows.
    ''' </summary>
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter() _
      ) As clsDrFreshStock

        GetDataRow = Nothing
        Try

            Dim strSql As String
            Dim aryFilter As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtFreshStock As New clsDtFreshStock

                        sdaAdapter.Fill(dtFreshStock)

                        If dtFreshStock.Rows.Count > 0 Then
                            GetDataRow = dtFreshStock.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataRow: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Single-row version of the LIKE filter. A pattern such as '12%' on fldFreshStockBarcode can
    ''' match many rows, and only the first row the server returns is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter() _
      ) As clsDrFreshStock

        GetDataRowLike = Nothing
        Try

            Dim strSql As String
            Dim aryFilter As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtFreshStock As New clsDtFreshStock

                        sdaAdapter.Fill(dtFreshStock)

                        If dtFreshStock.Rows.Count > 0 Then
                            ' Nothing is left as the result when no row matches the pattern.
                            GetDataRowLike = dtFreshStock.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataRow: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Looks up one row by fldFreshStockID with a fixed query, so no name check or term building is
    ''' needed. An ID with no matching row yields Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngfldFreshStockID As Long _
      ) As clsDrFreshStock

        GetDataRow = Nothing

        Try

            Dim strSql As String

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long, so the ID is sent as bigint.
                scCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtFreshStock As New clsDtFreshStock

                        sdaAdapter.Fill(dtFreshStock)

                        If dtFreshStock.Rows.Count > 0 Then
                            GetDataRow = dtFreshStock.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataRow: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Public Members - Retrieve clsDtFreshStock (multiple) "

    ''' <summary>
    ''' Loads every FreshStock row into a new typed table within the transaction. When there are no
    ''' rows it returns an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction _
      ) As clsDtFreshStock

        Try

            Dim strSql As String

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtFreshStock

                    ' Fill without a table name loads the typed table it is given directly,
                    ' whereas the dataset methods name FreshStock.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the whole table sorted by the caller's ORDER BY text, which is spliced into the SQL
    ''' as given once ValidateOrderBy accepts every comma-separated term.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction _
      ) As clsDtFreshStock

        Try

            Dim strSql As String

            ' ValidateOrderBy runs while the string is being built, so a rejected expression
            ' throws before any command exists and reaches the caller wrapped by the Catch below.
            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtFreshStock

                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered table read inside the transaction. All terms use equality, and the whole table
    ''' comes back when no parameters are passed.
    ''' </summary>
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter() _
      ) As clsDtFreshStock

        Try

            Dim strSql As String
            Dim aryFilter As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtFreshStock

                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Combines the equality filter with sorting. strOrderBy comes first in the parameter list
    ''' because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
       ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal ParamArray aspParams As SqlParameter() _
       ) As clsDtFreshStock

        Try

            Dim strSql As String
            Dim aryFilter As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            ' ORDER BY is appended only after the optional WHERE, because SQL requires that order.
            ' For 'fldFreshStockDateTime DESC' and one parameter, the text ends in WHERE
            ' [fldProductCode] = @fldProductCode ORDER BY fldFreshStockDateTime DESC.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtFreshStock

                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Table form of the LIKE filter. String values become patterns, other values stay equality
    ''' tests, and a row must satisfy every term together.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter() _
      ) As clsDtFreshStock

        Try

            Dim strSql As String
            Dim aryFilter As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Because strings take LIKE, a literal % or _ in a value acts as a wildcard unless
                ' the caller escapes it, for example as [%].
                If TypeOf (spParam.Value) Is String Then
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtFreshStock

                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Pattern filter plus a validated sort, built in the same order as GetDataTableSort: WHERE
    ''' terms first, then ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter() _
      ) As clsDtFreshStock

        Try

            Dim strSql As String
            Dim aryFilter As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            ' A rejected sort throws here, after the filter terms are built but before the command
            ' is created.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtFreshStock

                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns a table holding the row with this fldFreshStockID, or an empty table when no such
    ''' row exists. GetDataRow returns the row or Nothing for the same ID.
    ''' </summary>
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngfldFreshStockID As Long _
      ) As clsDtFreshStock

        Try

            Dim strSql As String

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtFreshStock

                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same ID lookup with an ORDER BY. The sort text is still validated even though the filter on
    ''' fldFreshStockID is fixed.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngfldFreshStockID As Long _
      ) As clsDtFreshStock

        Try

            Dim strSql As String

            ' Unlike the ParamArray overloads, the WHERE clause is fixed, so the sort text is
            ' simply appended after it.
            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtFreshStock

                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Public Members - Retrieve clsDsFreshStock (multiple tables) "

    ''' <summary>
    ''' Reads the whole table into the typed dataset, like GetRecord called with no parameters, but
    ''' enlisted in the transaction.
    ''' </summary>
    Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction _
      ) As clsDsFreshStock

        Try

            Dim strSql As String

            strSql = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsFreshStock

                    ' Naming FreshStock in Fill loads the results into the dataset's table of that
                    ' name.
                    sdaAdapter.Fill(GetDataSet, "FreshStock")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Private Members "

    ' Accepts only column names, optionally qualified, with an optional ASC or DESC per term.
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        Dim strTerm As String

        ' Nothing is treated as an empty string, and Split on an empty string yields one empty
        ' term, which fails the pattern. A missing sort therefore always throws.
        For Each strTerm In Split(If(strOrderBy, ""), ",")
            ' Each trimmed term must be a word-character name, optionally bracketed and optionally
            ' preceded by one qualifier and a dot, followed optionally by whitespace and ASC or
            ' DESC in any case. 'fldProductCode desc, [FreshStock].[fldFreshStockID]' passes. A
            ' function call such as LEN(fldProductCode), a term containing a space or semicolon,
            ' and the empty term left by a trailing comma all fail.
            If Not Regex.IsMatch(strTerm.Trim, "^(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next

        ' Validation rewrites nothing: the original text, including its spacing around commas, is
        ' returned and spliced into the SQL as given.
        Return strOrderBy

    End Function

#End Region

End Class
