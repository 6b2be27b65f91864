Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsDespatched

#Region " Methods (15) "

    ''' <summary>
    ''' Retrieves a GoodsDespatched DataRow object containing the first row from the "GoodsDespatched" DB table
    ''' matching the criteria specified by the values of the provided SqlParameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="aspParams">
    ''' List of valid, initialised SqlParameter objects to be used as SELECT criteria parameters. 
    ''' NOTE: Parameter Names must correspond to API Column Names to qualify against, with a leading
    ''' "@" prefix to the parameter names.</param>
    ''' <returns>
    ''' Returns a GoodsDespatched DataRow object containing the first row of results.
    ''' Returns Nothing if the no results are found.</returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDrGoodsDespatched
        ' Starts as Nothing so that a query with no matching rows returns Nothing instead of a
        ' row; callers must check for Nothing before reading fields.
        Dim drGoodsDespatched As clsDrGoodsDespatched = Nothing

        ' Every failure except ThreadAbortException comes back as a new ApplicationException with
        ' the original as InnerException. That includes SqlException and the ApplicationException
        ' thrown by the parameter-name check, so callers see only ApplicationException.
        Try
            Dim strSQL As String
            ' Passing an explicit Nothing instead of an array makes the For Each throw
            ' NullReferenceException, which is then wrapped. Passing no arguments gives an empty
            ' array, and all rows are read.
            Dim spParam As SqlParameter

            ' List of WHERE clause option strings conditions built from the provided list of valid SqlParameters
            Dim asWhere As New List(Of String)

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched]"

            ' If we have any SqlParameters
            For Each spParam In aspParams

                ' Enforce proper naming of SqlParameters. If the SqlParameter is not named appropriate
                ' to an API column name, then we cannot use it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Only the leading "@" is checked. The rest of the name is used as the column
                    ' name inside brackets, so it must name a column of GoodsDespatched or SQL
                    ' Server rejects the query.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add combinations of matching column names to the current WHERE clause as SQL match
                ' conditions to the matching paramter name, joined by logical ANDs
                ' Use LIKE for strings, equals for any other type
                If TypeOf spParam.Value Is String Then
                    ' Trim strips every "@" from both ends of the name. For example,
                    ' "@fldGoodsDespatchedOrderNo" becomes "[fldGoodsDespatchedOrderNo] LIKE
                    ' @fldGoodsDespatchedOrderNo". The value carries its own wildcards: "ABC%"
                    ' matches order numbers starting with ABC, while a value with no wildcard
                    ' matches whole values only.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every value that is not a .NET String uses "=", including DBNull.Value.
                    ' Under the default ANSI_NULLS setting, "= NULL" matches no rows, so this
                    ' cannot select rows where a column is NULL.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' If there are any SqlParameters to use, add them to the base SQL statement
            ' else, this is will become a Get All Rows select
            If asWhere.Count > 0 Then
                ' With two parameters, such as @fldOperatorCode and @fldGoodsDespatchedProcessed,
                ' this produces "WHERE [fldOperatorCode] = @fldOperatorCode AND
                ' [fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed". A row must meet
                ' all of the conditions.
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Initialise the SqlCommand object to connection and query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Add the optional SQL WHERE clause criteria parameters provided
                cmdSelect.Parameters.AddRange(aspParams)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    Using dtGoodsDespatched As New clsDtGoodsDespatched()

                        ' Open connection to DB and execute SELECT query
                        sdaAdapter.Fill(dtGoodsDespatched)

                        ' If we have a row returned, initialise a strongly typed DataRow for return
                        If dtGoodsDespatched.Rows.Count > 0 Then
                            ' Only the first row is returned. Without an ORDER BY, SQL Server does
                            ' not fix which matching row comes first, so results can differ
                            ' between calls when several rows match. Disposing the table at End
                            ' Using does not clear its rows, so the returned row can still be
                            ' read.
                            drGoodsDespatched = CType(dtGoodsDespatched.Rows(0), clsDrGoodsDespatched)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataRow, else Nothing if not found.
        Return drGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a GoodsDespatched DataRow object containing the first row from the "GoodsDespatched" DB table
    ''' matching the provided "fldGoodsDespatchedID" value.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="lngfldGoodsDespatchedID">
    ''' "fldGoodsDespatchedID" value to use for SqlParameter.</param>
    ''' <returns>
    ''' Returns a GoodsDespatched DataRow object containing the first row of results.
    ''' Returns Nothing if the no results are found.</returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                        ByVal lngfldGoodsDespatchedID As Int64) As clsDrGoodsDespatched
        ' Starts as Nothing so that an ID with no row returns Nothing.
        Dim drGoodsDespatched As clsDrGoodsDespatched = Nothing

        ' Failures other than ThreadAbortException are rethrown as ApplicationException with the
        ' original as InnerException.
        Try
            ' The ID is sent as a parameter typed from the Int64 argument, so the query text is
            ' the same for every ID.
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                "FROM [GoodsDespatched] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            ' Initialise the command
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Parameters
                cmdSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    Using dtGoodsDespatched As New clsDtGoodsDespatched()

                        ' Open connection to DB and execute SELECT query
                        sdaAdapter.Fill(dtGoodsDespatched)

                        ' If we have a row returned, initialise a strongly typed DataRow for return
                        If dtGoodsDespatched.Rows.Count > 0 Then
                            ' If several rows share the ID, the first one returned is taken, and
                            ' that choice is not fixed without an ORDER BY.
                            drGoodsDespatched = CType(dtGoodsDespatched.Rows(0), clsDrGoodsDespatched)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataRow, else Nothing if not found.
        Return drGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataTable containing all rows in the "GoodsDespatched" DB table.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataTable containing ALL rows in the table.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtGoodsDespatched
        ' Has no initial value. It is assigned inside the Try, and every failure leaves by an
        ' exception, so the Return is reached only after the Fill has run. An empty table, not
        ' Nothing, means no rows.
        Dim dtGoodsDespatched As clsDtGoodsDespatched

        ' Errors are rethrown as ApplicationException, apart from ThreadAbortException, which
        ' keeps its own type.
        Try
            ' Reads the whole table with no filter or order, so row order is whatever SQL Server
            ' returns.
            Dim strSQL As String

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched]"

            ' Initialise the command
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    dtGoodsDespatched = New clsDtGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dtGoodsDespatched)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataTable
        Return dtGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataTable containing all rows in the "GoodsDespatched" DB table.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL ORDER BY string, specifying the column names and sort directions to sort the data.
    ''' e.g. "[fldGoodsDespatchedID] ASC" </param>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataTable containing ALL rows in the table, ordered by the specified columns.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection) As clsDtGoodsDespatched
        ' strOrderBy is appended to the query text as given. It must be a valid ORDER BY list over
        ' the selected columns, for example "[fldGoodsDespatchedDate] DESC, [fldGoodsDespatchedID]
        ' ASC".
        Dim dtGoodsDespatched As clsDtGoodsDespatched

        ' Errors other than ThreadAbortException are wrapped in ApplicationException with the
        ' original as InnerException.
        Try
            ' The whole table is read, with only the sort applied.
            Dim strSQL As String

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched] ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialise the command
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    dtGoodsDespatched = New clsDtGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dtGoodsDespatched)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataTable
        Return dtGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataTable containing all rows in the "GoodsDespatched" DB table
    ''' matching the criteria specified by the values of the provided SqlParameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="aspParams">
    ''' List of valid, initialised SqlParameter objects to be used as SELECT criteria parameters. 
    ''' NOTE: Parameter Names must correspond to API Column Names to qualify against, with a leading
    ''' "@" prefix to the parameter names.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataTable containing all rows matching the SqlParameter criteria.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatched
        ' Every parameter is matched with "=", including strings, so "%" and "_" in a value are
        ' compared literally here. Use GetDataTableLike for pattern matching.
        Dim dtGoodsDespatched As clsDtGoodsDespatched

        ' Errors, including the name-check exception below, are wrapped in a new
        ' ApplicationException. ThreadAbortException passes through unchanged.
        Try
            Dim strSQL As String
            ' An empty parameter list produces no WHERE clause and returns every row. An explicit
            ' Nothing fails in the For Each and is wrapped.
            Dim spParam As SqlParameter

            ' List of WHERE clause option strings conditions built from the provided list of valid SqlParameters
            Dim asWhere As New List(Of String)

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched]"

            ' If we have any SqlParameters
            For Each spParam In aspParams

                ' Enforce proper naming of SqlParameters. If the SqlParameter is not named appropriate
                ' to an API column name, then we cannot use it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The name after "@" becomes the bracketed column name, so it must match a
                    ' column in GoodsDespatched exactly.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add combinations of matching column names to the current WHERE clause as SQL match
                ' conditions to the matching paramter name, joined by logical ANDs
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' If there are any SqlParameters to use, add them to the base SQL statement
            ' else, this is will become a Get All Rows select
            If asWhere.Count > 0 Then
                ' Conditions are joined with AND, so each added parameter narrows the result
                ' further.
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Initialise the SqlCommand object to connection and query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Add the optional SQL WHERE clause criteria parameters provided
                cmdSelect.Parameters.AddRange(aspParams)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    dtGoodsDespatched = New clsDtGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dtGoodsDespatched)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataTable
        Return dtGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataTable containing all rows in the "GoodsDespatched" DB table
    ''' matching the criteria specified by the values of the provided SqlParameters.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL ORDER BY string, specifying the column names and sort directions to sort the data.
    ''' e.g. "[fldGoodsDespatchedID] ASC" </param>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="aspParams">
    ''' List of valid, initialised SqlParameter objects to be used as SELECT criteria parameters. 
    ''' NOTE: Parameter Names must correspond to API Column Names to qualify against, with a leading
    ''' "@" prefix to the parameter names.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataTable containing all rows matching the SqlParameter criteria.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatched
        ' Same filtering as the unsorted equality overload, plus strOrderBy appended as given.
        Dim dtGoodsDespatched As clsDtGoodsDespatched

        ' Errors other than ThreadAbortException are wrapped in ApplicationException.
        Try
            Dim strSQL As String
            ' An empty parameter list still gives a valid query: all rows, sorted.
            Dim spParam As SqlParameter

            ' List of WHERE clause option strings conditions built from the provided list of valid SqlParameters
            Dim asWhere As New List(Of String)

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched]"

            ' If we have any SqlParameters
            For Each spParam In aspParams

                ' Enforce proper naming of SqlParameters. If the SqlParameter is not named appropriate
                ' to an API column name, then we cannot use it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' A name without a leading "@" stops the call before any query is sent.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add combinations of matching column names to the current WHERE clause as SQL match
                ' conditions to the matching paramter name, joined by logical ANDs
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' If there are any SqlParameters to use, add them to the base SQL statement
            ' else, this is will become a Get All Rows select
            If asWhere.Count > 0 Then
                ' With no parameters this is skipped, so ORDER BY follows FROM directly.
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to come after the WHERE clause to be valid SQL, so it is appended last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialise the SqlCommand object to connection and query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Add the optional SQL WHERE clause criteria parameters provided
                cmdSelect.Parameters.AddRange(aspParams)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    dtGoodsDespatched = New clsDtGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dtGoodsDespatched)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataTable
        Return dtGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataTable containing all rows in the "GoodsDespatched" DB table
    ''' matching the criteria specified by the values of the provided SqlParameters, applying the "LIKE" 
    ''' operator to all string values.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="aspParams">
    ''' List of valid, initialised SqlParameter objects to be used as SELECT criteria parameters.
    ''' NOTE: Parameter Names must correspond to API Column Names to qualify against, with a leading
    ''' "@" prefix to the parameter names.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataTable containing all rows matching the SqlParameter criteria
    ''' , with SqlParameters specifying strings matched to the "LIKE" operator.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatched
        ' String values are matched with LIKE and all other values with "=", so a caller can mix a
        ' pattern on a text column with an exact match on an ID or flag in one call.
        Dim dtGoodsDespatched As clsDtGoodsDespatched

        ' Errors other than ThreadAbortException come back as ApplicationException with the
        ' original as InnerException.
        Try
            Dim strSQL As String
            ' No parameters gives no WHERE clause and returns all rows.
            Dim spParam As SqlParameter

            ' List of WHERE clause option strings conditions built from the provided list of valid SqlParameters
            Dim asWhere As New List(Of String)

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched]"

            ' If we have any SqlParameters
            For Each spParam In aspParams

                ' Enforce proper naming of SqlParameters. If the SqlParameter is not named appropriate
                ' to an API column name, then we cannot use it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Only the "@" prefix is checked; the rest of the name is not compared against
                    ' the table's columns.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add combinations of matching column names to the current WHERE clause as SQL match
                ' conditions to the matching paramter name, joined by logical ANDs
                ' Use LIKE for strings, equals for any other type
                If TypeOf spParam.Value Is String Then
                    ' Only values whose runtime type is String take LIKE. A value of "%smith%" on
                    ' @fldGoodsDespatchedCustomerName matches any customer name that contains
                    ' "smith", with case following the column's collation.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including DBNull.Value, use "=", which finds no NULL
                    ' columns under the default ANSI_NULLS setting.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' If there are any SqlParameters to use, add them to the base SQL statement
            ' else, this is will become a Get All Rows select
            If asWhere.Count > 0 Then
                ' Conditions are joined with AND, so every LIKE and "=" condition must hold for a
                ' row to match.
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Initialise the SqlCommand object to connection and query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Add the optional SQL WHERE clause criteria parameters provided
                cmdSelect.Parameters.AddRange(aspParams)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    dtGoodsDespatched = New clsDtGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dtGoodsDespatched)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataTable
        Return dtGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataTable containing all rows in the "GoodsDespatched" DB table
    ''' matching the criteria specified by the values of the provided SqlParameters, applying the "LIKE" 
    ''' operator to all string values.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL ORDER BY string, specifying the column names and sort directions to sort the data.
    ''' e.g. "[fldGoodsDespatchedID] ASC" </param>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="aspParams">
    ''' List of valid, initialised SqlParameter objects to be used as SELECT criteria parameters. 
    ''' NOTE: Parameter Names must correspond to API Column Names to qualify against, with a leading
    ''' "@" prefix to the parameter names.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataTable containing all rows matching the SqlParameter criteria
    ''' , with SqlParameters specifying strings matched to the "LIKE" operator.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatched
        ' Same LIKE and "=" rules as GetDataTableLike, with strOrderBy appended as given after the
        ' WHERE clause.
        Dim dtGoodsDespatched As clsDtGoodsDespatched

        ' Errors other than ThreadAbortException are wrapped in ApplicationException.
        Try
            Dim strSQL As String
            ' An empty parameter list returns all rows in the requested order.
            Dim spParam As SqlParameter

            ' List of WHERE clause option strings conditions built from the provided list of valid SqlParameters
            Dim asWhere As New List(Of String)

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched]"

            ' If we have any SqlParameters
            For Each spParam In aspParams

                ' Enforce proper naming of SqlParameters. If the SqlParameter is not named appropriate
                ' to an API column name, then we cannot use it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The check is on the prefix only; any other name fails later, at SQL Server.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add combinations of matching column names to the current WHERE clause as SQL match
                ' conditions to the matching paramter name, joined by logical ANDs
                ' Use LIKE for strings, equals for any other type
                If TypeOf spParam.Value Is String Then
                    ' String values take LIKE, so the caller supplies any "%" or "_" wildcards in
                    ' the value.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values use "=".
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' If there are any SqlParameters to use, add them to the base SQL statement
            ' else, this is will become a Get All Rows select
            If asWhere.Count > 0 Then
                ' All conditions are joined with AND.
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Appended after the WHERE clause, as SQL requires.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialise the SqlCommand object to connection and query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Add the optional SQL WHERE clause criteria parameters provided
                cmdSelect.Parameters.AddRange(aspParams)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    dtGoodsDespatched = New clsDtGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dtGoodsDespatched)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataTable
        Return dtGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataTable containing all rows in the "GoodsDespatched" DB table
    ''' matching the provided "fldGoodsDespatchedID" value.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="lngfldGoodsDespatchedID">
    ''' "fldGoodsDespatchedID" value to use for SqlParameter.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataTable containing all rows matching the SqlParameter criteria.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal lngfldGoodsDespatchedID As Int64) As clsDtGoodsDespatched
        ' Returns a table rather than a single row, so a missing ID gives an empty table instead
        ' of Nothing.
        Dim dtGoodsDespatched As clsDtGoodsDespatched

        ' Errors other than ThreadAbortException are wrapped in ApplicationException.
        Try
            ' The ID is passed as an Int64 parameter named @fldGoodsDespatchedID, which matches
            ' the placeholder in the query text.
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                "FROM [GoodsDespatched] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            ' Initialise the command
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Parameters
                cmdSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    dtGoodsDespatched = New clsDtGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dtGoodsDespatched)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataTable
        Return dtGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataTable containing all rows in the "GoodsDespatched" DB table
    ''' matching the criteria specified by a provided value.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL ORDER BY string, specifying the column names and sort directions to sort the data.
    ''' e.g. "[fldGoodsDespatchedID] ASC" </param>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="lngfldGoodsDespatchedID">
    ''' "fldGoodsDespatchedID" value to use for SqlParameter.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataTable containing all rows matching the SqlParameter criteria.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal lngfldGoodsDespatchedID As Int64) As clsDtGoodsDespatched
        ' The filter is on one ID, so the sort only matters when several rows share that ID.
        Dim dtGoodsDespatched As clsDtGoodsDespatched

        ' Errors other than ThreadAbortException are wrapped in ApplicationException.
        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                "FROM [GoodsDespatched] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialise the command
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Parameters
                cmdSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise a strongly typed DataTable for fill from the Data Adapter
                    dtGoodsDespatched = New clsDtGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dtGoodsDespatched)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataTable
        Return dtGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing all rows in the "GoodsDespatched" DB table.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataSet containing ALL rows in the table.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsGoodsDespatched
        ' Fill maps the results to the DataSet table named "GoodsDespatched". If
        ' clsDsGoodsDespatched has no table with that name, Fill adds a plain untyped table
        ' instead.
        Dim dsGoodsDespatched As clsDsGoodsDespatched

        ' Errors other than ThreadAbortException are wrapped in ApplicationException with the
        ' original as InnerException.
        Try
            ' All rows are read, with no filter and no fixed order.
            Dim strSQL As String

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched]"

            ' Initialise the command
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise strongly typed DataSet
                    dsGoodsDespatched = New clsDsGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dsGoodsDespatched, "GoodsDespatched")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataSet
        Return dsGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing all rows in the "GoodsDespatched" DB table.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL ORDER BY string, specifying the column names and sort directions to sort the data.
    ''' e.g. "[fldGoodsDespatchedID] ASC" </param>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataSet containing ALL rows in the table.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection) As clsDsGoodsDespatched
        Dim dsGoodsDespatched As clsDsGoodsDespatched

        ' Errors other than ThreadAbortException are wrapped in ApplicationException.
        Try
            ' All rows are read, ordered only by strOrderBy.
            Dim strSQL As String

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched] ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialise the command
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise strongly typed DataSet
                    dsGoodsDespatched = New clsDsGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dsGoodsDespatched, "GoodsDespatched")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataSet
        Return dsGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing all rows in the "GoodsDespatched" DB table
    ''' matching the criteria specified by the values of the provided SqlParameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="aspParams">
    ''' List of valid, initialised SqlParameter objects to be used as SELECT criteria parameters. 
    ''' NOTE: Parameter Names must correspond to API Column Names to qualify against, with a leading
    ''' "@" prefix to the parameter names.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataSet containing all rows matching the SqlParameter criteria.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
        ' Equality-only filter into the typed DataSet; strings are compared with "=", not LIKE.
        Dim dsGoodsDespatched As clsDsGoodsDespatched

        ' Errors, including the name check's own exception, are wrapped in ApplicationException.
        ' ThreadAbortException passes through unchanged.
        Try
            Dim strSQL As String
            ' An empty parameter list returns every row. The parameters become part of this
            ' command's collection, so callers need fresh SqlParameter instances for each call.
            Dim spParam As SqlParameter

            ' List of WHERE clause option strings conditions built from the provided list of valid SqlParameters
            Dim asWhere As New List(Of String)

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched]"

            ' If we have any SqlParameters
            For Each spParam In aspParams

                ' Enforce proper naming of SqlParameters. If the SqlParameter is not named appropriate
                ' to an API column name, then we cannot use it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The name after "@" is used as the column name, so it must match a
                    ' GoodsDespatched column.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add combinations of matching column names to the current WHERE clause as SQL match
                ' conditions to the matching paramter name, joined by logical ANDs
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' If there are any SqlParameters to use, add them to the base SQL statement
            ' else, this is will become a Get All Rows select
            If asWhere.Count > 0 Then
                ' Conditions are joined with AND.
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Initialise the SqlCommand object to connection and query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Add the optional SQL WHERE clause criteria parameters provided
                cmdSelect.Parameters.AddRange(aspParams)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise strongly typed DataSet
                    dsGoodsDespatched = New clsDsGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dsGoodsDespatched, "GoodsDespatched")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataSet
        Return dsGoodsDespatched

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing all rows in the "GoodsDespatched" DB table
    ''' matching the criteria specified by the values of the provided SqlParameters.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL ORDER BY string, specifying the column names and sort directions to sort the data.
    ''' e.g. "[fldGoodsDespatchedID] ASC" </param>
    ''' <param name="scConnection">
    ''' SqlConnection to use for DB connection.</param>
    ''' <param name="aspParams">
    ''' List of valid, initialised SqlParameter objects to be used as SELECT criteria parameters. 
    ''' NOTE: Parameter Names must correspond to API Column Names to qualify against, with a leading
    ''' "@" prefix to the parameter names.</param>
    ''' <returns>
    ''' Returns a strongly-typed DataSet containing all rows matching the SqlParameter criteria.
    ''' </returns>
    ''' <exception cref="ApplicationException" />
    ''' <exception cref="SqlException" />
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
        ' Equality filter into the typed DataSet, with strOrderBy appended last and verbatim.
        Dim dsGoodsDespatched As clsDsGoodsDespatched

        ' Errors other than ThreadAbortException are wrapped in ApplicationException.
        Try
            Dim strSQL As String
            ' No parameters means all rows, sorted.
            Dim spParam As SqlParameter

            ' List of WHERE clause option strings conditions built from the provided list of valid SqlParameters
            Dim asWhere As New List(Of String)

            ' Build base SQL statement
            strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
                      "FROM [GoodsDespatched]"

            ' If we have any SqlParameters
            For Each spParam In aspParams

                ' Enforce proper naming of SqlParameters. If the SqlParameter is not named appropriate
                ' to an API column name, then we cannot use it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The check is on the prefix only; the rest of the name must still be a real
                    ' column.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add combinations of matching column names to the current WHERE clause as SQL match
                ' conditions to the matching paramter name, joined by logical ANDs
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' If there are any SqlParameters to use, add them to the base SQL statement
            ' else, this is will become a Get All Rows select
            If asWhere.Count > 0 Then
                ' Conditions are joined with AND; with no parameters this is skipped and ORDER BY
                ' follows FROM directly.
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must stay after the WHERE clause. Its text is inserted as given; an empty
            ' one leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialise the SqlCommand object to connection and query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                ' Set Command Timeout to 30 seconds
                cmdSelect.CommandTimeout = 30

                ' Add the optional SQL WHERE clause criteria parameters provided
                cmdSelect.Parameters.AddRange(aspParams)

                ' Initialise SqlDataAdapter with SqlCommand
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)

                    ' Initialise strongly typed DataSet
                    dsGoodsDespatched = New clsDsGoodsDespatched()

                    ' Open connection to DB and execute SELECT query
                    sdaAdapter.Fill(dsGoodsDespatched, "GoodsDespatched")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Expected error, pass it on.
            Throw

        Catch ex As Exception
            ' Oops.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try

        ' Return filled GoodsDespatched DataSet
        Return dsGoodsDespatched

    End Function

#End Region

End Class
